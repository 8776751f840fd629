<%@ Control %>
<div id="AlertBox" class="AlertBox" style="display: none"></div>
<script type="text/javascript">
    function ShowError(type, message) {
        $('#AlertBox').text(type + ': ' + message).show();
    }
</script>
