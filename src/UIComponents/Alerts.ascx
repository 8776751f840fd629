<%@ Control %>
<div id="AlertBox" class="AlertBox" style="display: none"></div>
<script type="text/javascript">
    function ShowError(type, message) {
        $('#AlertBox').attr('class', 'AlertBox Alert' + type).text(type + ': ' + message).show();
    }
</script>
