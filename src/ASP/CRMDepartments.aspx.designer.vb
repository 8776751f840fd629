Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace ASP
    Public Class crm_crmdepartments_aspx
        Inherits Global.CRM_CRMDepartments

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/CRM/CRMDepartments.aspx"
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                Dim dependencies(7) As String
                dependencies(0) = "~/CRM/CRMDepartments.aspx"
                dependencies(1) = "~/CRM/CRMHome.master"
                dependencies(2) = "~/CRM/CRMHome.master.vb"
                dependencies(3) = "~/UIComponents/Alerts.ascx"
                dependencies(4) = "~/UIComponents/Alerts.ascx.vb"
                dependencies(5) = "~/UIComponents/ToolBar.ascx"
                dependencies(6) = "~/UIComponents/ToolBar.ascx.vb"
                dependencies(7) = "~/CRM/CRMDepartments.aspx.vb"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent1(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlimbtnback() As ImageButton
            Dim ctrl As New ImageButton()
            imbtnback = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imbtnback"
            ctrl.ImageUrl = "~/CRM/img/MoveBack.png"
            ctrl.CssClass = "NewButton CrmMoveBack  "
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlCRMDeptDtls() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CRMDeptDtls = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "CRMDeptDtls"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "crmtablediv ")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivBackground() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divBackground = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divBackground"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "BGDiv")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none; height: 690px; margin-top: -50%")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControldivTitle() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divTitle = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "crmtitle CRMColor ")
            ctrl.ID = "divTitle"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        New Department" & vbCrLf & "                    "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDepartment() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDepartment = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", " Mandatory")
            ctrl.ID = "txtDepartment"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%")
            ctrl.MaxLength = 200
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtDeptDesc() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtDeptDesc = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 90%;")
            ctrl.ID = "txtDeptDesc"
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "250")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", " ")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltxtAlias() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtAlias = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtAlias"
            ctrl.Name = "txtgroup"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 60%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewText blockswitching")
            ctrl.MaxLength = 10
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlchkDeptActive() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            chkDeptActive = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.ID = "chkDeptActive"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlhdnGrcodemode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnGrcodemode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnGrcodemode"
            ctrl.Value = "0"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtnSave() As Button
            Dim ctrl As New Button()
            btnSave = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btnSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = " Save "
            ctrl.ToolTip = "Save"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-right: 5px; width: 60px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlbtClose() As Button
            Dim ctrl As New Button()
            btClose = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btClose"
            ctrl.CssClass = "NewButton"
            ctrl.Text = "Close"
            ctrl.ToolTip = "Close"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "margin-right: 5px; width: 60px;")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBTedit() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            BTedit = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BTedit"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("title", "Edit")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 5px; width: 60px; display: none")
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlAddDeptDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            AddDeptDiv = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "AddDeptDiv"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGShadow LGBorder crmaddeptdiv  EntryDiv")
            Dim titleCtrl As HtmlGenericControl
            Dim departmentCtrl As HtmlInputText
            Dim descriptionCtrl As HtmlTextArea
            Dim aliasCtrl As HtmlInputText
            Dim activeCtrl As HtmlInputCheckBox
            Dim modeCtrl As HtmlInputHidden
            Dim saveCtrl, closeCtrl As Button
            Dim editCtrl As HtmlInputButton
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div id=""DivRightCloseButton1"" class=""DivRightCloseBtn "">" & vbCrLf & "                        <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" class=""DialogClosebtn "" title=""Close"" />" & vbCrLf & "                    </div>" & vbCrLf & "                    "))
            titleCtrl = __BuildControldivTitle()
            parser.AddParsedSubObject(titleCtrl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 352, True))
            departmentCtrl = __BuildControltxtDepartment()
            parser.AddParsedSubObject(departmentCtrl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(352, 295, True))
            descriptionCtrl = __BuildControltxtDeptDesc()
            parser.AddParsedSubObject(descriptionCtrl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(647, 442, True))
            aliasCtrl = __BuildControltxtAlias()
            parser.AddParsedSubObject(aliasCtrl)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "                                            <td class=""crmtdtext "">" & vbCrLf & "                                                "))
            activeCtrl = __BuildControlchkDeptActive()
            parser.AddParsedSubObject(activeCtrl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1089, 378, True))
            modeCtrl = __BuildControlhdnGrcodemode()
            parser.AddParsedSubObject(modeCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            saveCtrl = __BuildControlbtnSave()
            parser.AddParsedSubObject(saveCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            closeCtrl = __BuildControlbtClose()
            parser.AddParsedSubObject(closeCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                </td>" & vbCrLf & vbCrLf & "                            </tr>" & vbCrLf & vbCrLf & "                        </table>" & vbCrLf & "                        "))
            editCtrl = __BuildControlBTedit()
            parser.AddParsedSubObject(editCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & vbCrLf & "                "))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(ByVal __ctrl As Control)
            Dim backCtrl As ImageButton
            Dim detailsCtrl, backgroundCtrl, addDeptCtrl As HtmlGenericControl
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1467, 377, True))
            backCtrl = __BuildControlimbtnback()
            parser.AddParsedSubObject(backCtrl)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1844, 450, True))
            detailsCtrl = __BuildControlCRMDeptDtls()
            parser.AddParsedSubObject(detailsCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "                "))
            backgroundCtrl = __BuildControldivBackground()
            parser.AddParsedSubObject(backgroundCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                "))
            addDeptCtrl = __BuildControlAddDeptDiv()
            parser.AddParsedSubObject(addDeptCtrl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "BTedit"
            trigger.EventName = "ServerClick"
            Return trigger
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As AsyncPostBackTrigger
            Dim trigger As New AsyncPostBackTrigger()
            trigger.ControlID = "btnSave"
            trigger.EventName = "Click"
            Return trigger
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(ByVal __ctrl As UpdatePanelTriggerCollection)
            Dim editTrigger As AsyncPostBackTrigger = __BuildControl__control4()
            __ctrl.Add(editTrigger)
            Dim saveTrigger As AsyncPostBackTrigger = __BuildControl__control5()
            __ctrl.Add(saveTrigger)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UpdatePanel1 = ctrl
            ctrl.TemplateControl = Me
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "UpdatePanel1"
            Dim accessor As IAttributeAccessor = TryCast(CObj(ctrl), IAttributeAccessor)
            If accessor IsNot Nothing Then accessor.SetAttribute("style", "width: 100%")
            __BuildControl__control3(ctrl.Triggers)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlContent2(ByVal __ctrl As Control)
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2294, 1186, True))
            panel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    </div>" & vbCrLf & vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As crm_crmdepartments_aspx)
            __ctrl.MasterPageFile = "~/CRM/CRMHome.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("head", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent1)))
            Me.AddContentTemplate("ContentPlaceHolder1", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControlContent2)))
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 882349395
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
