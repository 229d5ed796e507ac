Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<Global.System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class op_advancerefund_aspx
    Inherits Global.OP_AdvanceRefund

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/OP/AdvanceRefund.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies(1) As String
            dependencies(0) = "~/OP/AdvanceRefund.aspx"
            dependencies(1) = "~/OP/AdvanceRefund.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Me.Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As ScriptManager = New ScriptManager()
        Me.ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlProgressTemplate(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"">" & vbCrLf & "                Processing.. Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim ctrl As UpdateProgress = New UpdateProgress()
        Me.divLoadMessage = ctrl
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlProgressTemplate))
        ctrl.ID = "divLoadMessage"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidOpnKey() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidOpnKey = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidOpnKey"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidMode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidMode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidMode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidDecimal() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidDecimal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidDecimal"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidArnCash() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidArnCash = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidArnCash"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidArnCheque() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidArnCheque = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidArnCheque"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidArnCard() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidArnCard = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidArnCard"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnUserShift() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnUserShift = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnUserShift"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidReqRequired() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidReqRequired = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidReqRequired"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidApprovedAmt() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidApprovedAmt = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidApprovedAmt"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtArddate() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtArddate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtArddate"
        ctrl.Text = ""
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "AdvanceDate")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 95%;" & vbCrLf & "                                                            font-size: 15px;")
        ctrl.TabIndex = CShort(1)
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtadvanceID() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtadvanceID = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtadvanceID"
        ctrl.Text = ""
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Advance #")
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 47%;" & vbCrLf & "                                                            font-size: 15px;")
        ctrl.TabIndex = CShort(1)
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidArslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidArslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidArslno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidCheck() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidCheck = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidCheck"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlimgPhoto() As HtmlImage
        Dim ctrl As HtmlImage = New HtmlImage()
        Me.imgPhoto = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "imgPhoto"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "LGBorder")
        ctrl.Src = "../img/nophoto.png"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding: 4px;" & vbCrLf & "                                                    border-color: rgb(221, 217, 217); float: right; margin: 5px 5px; width: 21%;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidAdvdate() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidAdvdate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "hidAdvdate"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControladvdate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.advdate = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        ctrl.ID = "advdate"
        ctrl.Visible = False
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                    18/11/2014"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlptno() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.ptno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        ctrl.ID = "ptno"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhidPtno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hidPtno = ctrl
        ctrl.TemplateControl = Me
        ctrl.Name = "hidPtno"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hidPtno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlptname() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.ptname = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "ptname"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblGender() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblGender = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblGender"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblAge() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblAge = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblAge"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblAddress() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblAddress = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblAddress"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblMobile() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblMobile = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblMobile"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlrefno() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.refno = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "refno"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 4%; font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                345325"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnarslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnarslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnarslno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnrefslno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnrefslno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrefslno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnrefcancel() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnrefcancel = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrefcancel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnFinYear() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnFinYear = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnFinYear"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnedit() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnedit = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnedit"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnrefno() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnrefno = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnrefno"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlrefdate() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.refdate = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "refdate"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 4%; font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                18/11/20104"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnreason() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnreason = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnreason"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlhdnauthcode() As HtmlInputHidden
        Dim ctrl As HtmlInputHidden = New HtmlInputHidden()
        Me.hdnauthcode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnauthcode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControladvamt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.advamt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "advamt"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; margin-left: 4%; font-weight: bold;" & vbCrLf & "                                                                                font-size: 16px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblCancel() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblCancel = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblCancel"
        ctrl.Visible = False
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "color: Red; text-align: left;" & vbCrLf & "                                                                            font-weight: bold;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbalamt() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.balamt = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "balamt"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "ValueText")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; margin-left: 4%; font-weight: bold;" & vbCrLf & "                                                                                font-size: 16px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDescription() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtDescription = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtDescription"
        ctrl.Disabled = True
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "")
        ctrl.Rows = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 458px; box-sizing: border-box;" & vbCrLf & "                                                                            resize: none; height: 25px; vertical-align: middle; margin-left: 87px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRefundAmt() As HtmlInputText
        Dim ctrl As HtmlInputText = New HtmlInputText()
        Me.txtRefundAmt = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.ID = "txtRefundAmt"
        ctrl.Value = "0.00"
        ctrl.MaxLength = 14
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "AppSearchText Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return NumbersOnly(event);")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 140px;" & vbCrLf & "                                                                            font-size: 16px; text-align: right; font-weight: bold;")
        CType(ctrl, IAttributeAccessor).SetAttribute("autofill", "off")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlItemCash() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "0"
        item.Text = "Cash"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlItemCheque() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "1"
        item.Text = "Cheque/DD"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlItemCard() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "2"
        item.Text = "Credit Card"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDdlTypeItems(ByVal items As ListItemCollection)
        Dim cashItem As ListItem = Me.__BuildControlItemCash()
        items.Add(cashItem)
        Dim chequeItem As ListItem = Me.__BuildControlItemCheque()
        items.Add(chequeItem)
        Dim cardItem As ListItem = Me.__BuildControlItemCard()
        items.Add(cardItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDdlType() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.DdlType = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DdlType"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "chooseCombo Mandatory")
        ctrl.TabIndex = CShort(3)
        ctrl.Width = New Unit(150.0R, UnitType.Pixel)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "")
        Me.__BuildControlDdlTypeItems(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblInstrumentNo() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblInstrumentNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblInstrumentNo"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            Cheque/DD #"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtInstrumentNo() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtInstrumentNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtInstrumentNo"
        ctrl.MaxLength = 15
        ctrl.TabIndex = CShort(4)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 450px;" & vbCrLf & "                                                                            height: 20px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblDateOnInstrument() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblDateOnInstrument = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblDateOnInstrument"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            Cheque/DD Date"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtDateOnInstrument() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtDateOnInstrument = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtDateOnInstrument"
        ctrl.TabIndex = CShort(5)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 450px;" & vbCrLf & "                                                                            height: 20px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControllblBankName() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("label")
        Me.lblBankName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "lblBankName"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                            Bank"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtBankName() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtBankName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtBankName"
        ctrl.MaxLength = 30
        ctrl.TabIndex = CShort(6)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 450px;" & vbCrLf & "                                                                            height: 20px;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlddlBank() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.ddlBank = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlBank"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "display: none")
        ctrl.Width = New Unit(450.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSwipeLabelCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align-last: left;")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        Swiping Machine" & vbCrLf & "                                                                    "))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlddlSwipe() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.ddlSwipe = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ddlSwipe"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatoryinpage ds")
        ctrl.Width = New Unit(31.0R, UnitType.Percentage)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSwipeListCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        Dim swipeList As DropDownList
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        swipeList = Me.__BuildControlddlSwipe()
        parser.AddParsedSubObject(swipeList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    "))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControltrSwipeCells(ByVal cells As HtmlTableCellCollection)
        Dim labelCell As HtmlTableCell = Me.__BuildControlSwipeLabelCell()
        cells.Add(labelCell)
        Dim listCell As HtmlTableCell = Me.__BuildControlSwipeListCell()
        cells.Add(listCell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControltrSwipe() As HtmlTableRow
        Dim ctrl As HtmlTableRow = New HtmlTableRow()
        Me.trSwipe = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "trSwipe"
        Me.__BuildControltrSwipeCells(ctrl.Cells)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtRefundRemarks() As HtmlTextArea
        Dim ctrl As HtmlTextArea = New HtmlTextArea()
        Me.txtRefundRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "txtRefundRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "60")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "")
        ctrl.Rows = 5
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 458px; box-sizing: border-box; resize: none; height: 25px;" & vbCrLf & "                                                                            vertical-align: middle;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtDelete() As HtmlButton
        Dim ctrl As HtmlButton = New HtmlButton()
        Me.btDelete = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btDelete"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "L")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "10")
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Delete Refund")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px; height: 30px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    De<u>l</u>ete [Alt+L]"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtSave() As HtmlButton
        Dim ctrl As HtmlButton = New HtmlButton()
        Me.btSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "7")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "s")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "min-width: 100px;" & vbCrLf & "                    height: 30px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <u>S</u>ave [Alt+S]"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnCancel() As HtmlButton
        Dim ctrl As HtmlButton = New HtmlButton()
        Me.btnCancel = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnCancel"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "c")
        CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "8")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "min-width: 100px;" & vbCrLf & "                    height: 30px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <u>C</u>lear [Alt+C]"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnadvsav() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnadvsav = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnadvsav"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "button"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlbtnadventry() As HtmlInputButton
        Dim ctrl As HtmlInputButton = New HtmlInputButton()
        Me.btnadventry = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnadventry"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.Value = "button"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControltxtreason() As TextBox
        Dim ctrl As TextBox = New TextBox()
        Me.txtreason = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "txtreason"
        ctrl.CssClass = "Mandatory"
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "width: 85%;")
        ctrl.MaxLength = 100
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlItemSelect() As ListItem
        Dim item As ListItem = New ListItem()
        item.Text = "--Select--"
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlDdlAuthorityItems(ByVal items As ListItemCollection)
        Dim selectItem As ListItem = Me.__BuildControlItemSelect()
        items.Add(selectItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlDdlAuthority() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        Me.DdlAuthority = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DdlAuthority"
        ctrl.CssClass = "Mandatory"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "chooseCombo")
        ctrl.Width = New Unit(88.0R, UnitType.Percentage)
        Me.__BuildControlDdlAuthorityItems(ctrl.Items)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPanelContent(ByVal container As Control)
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidOpnKeyCtl As HtmlInputHidden = Me.__BuildControlhidOpnKey()
        parser.AddParsedSubObject(hidOpnKeyCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidModeCtl As HtmlInputHidden = Me.__BuildControlhidMode()
        parser.AddParsedSubObject(hidModeCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidDecimalCtl As HtmlInputHidden = Me.__BuildControlhidDecimal()
        parser.AddParsedSubObject(hidDecimalCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidArnCashCtl As HtmlInputHidden = Me.__BuildControlhidArnCash()
        parser.AddParsedSubObject(hidArnCashCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidArnChequeCtl As HtmlInputHidden = Me.__BuildControlhidArnCheque()
        parser.AddParsedSubObject(hidArnChequeCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidArnCardCtl As HtmlInputHidden = Me.__BuildControlhidArnCard()
        parser.AddParsedSubObject(hidArnCardCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hdnUserShiftCtl As HtmlInputHidden = Me.__BuildControlhdnUserShift()
        parser.AddParsedSubObject(hdnUserShiftCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidReqRequiredCtl As HtmlInputHidden = Me.__BuildControlhidReqRequired()
        parser.AddParsedSubObject(hidReqRequiredCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        Dim hidApprovedAmtCtl As HtmlInputHidden = Me.__BuildControlhidApprovedAmt()
        parser.AddParsedSubObject(hidApprovedAmtCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 1959, True))
        Dim txtArddateCtl As TextBox = Me.__BuildControltxtArddate()
        parser.AddParsedSubObject(txtArddateCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1959, 557, True))
        Dim txtadvanceIDCtl As TextBox = Me.__BuildControltxtadvanceID()
        parser.AddParsedSubObject(txtadvanceIDCtl)
        Dim hidArslnoCtl As HtmlInputHidden = Me.__BuildControlhidArslno()
        parser.AddParsedSubObject(hidArslnoCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2516, 740, True))
        Dim hidCheckCtl As HtmlInputHidden = Me.__BuildControlhidCheck()
        parser.AddParsedSubObject(hidCheckCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3256, 771, True))
        Dim imgPhotoCtl As HtmlImage = Me.__BuildControlimgPhoto()
        parser.AddParsedSubObject(imgPhotoCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4027, 508, True))
        Dim hidAdvdateCtl As HtmlInputHidden = Me.__BuildControlhidAdvdate()
        parser.AddParsedSubObject(hidAdvdateCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Dim advdateCtl As HtmlGenericControl = Me.__BuildControladvdate()
        parser.AddParsedSubObject(advdateCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                <label>" & vbCrLf & "                                                    Patient ID</label><br />" & vbCrLf & "                                                "))
        Dim ptnoCtl As HtmlGenericControl = Me.__BuildControlptno()
        parser.AddParsedSubObject(ptnoCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                "))
        Dim hidPtnoCtl As HtmlInputHidden = Me.__BuildControlhidPtno()
        parser.AddParsedSubObject(hidPtnoCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4535, 291, True))
        Dim ptnameCtl As HtmlGenericControl = Me.__BuildControlptname()
        parser.AddParsedSubObject(ptnameCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4826, 293, True))
        Dim lblGenderCtl As HtmlGenericControl = Me.__BuildControllblGender()
        parser.AddParsedSubObject(lblGenderCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5119, 290, True))
        Dim lblAgeCtl As HtmlGenericControl = Me.__BuildControllblAge()
        parser.AddParsedSubObject(lblAgeCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5409, 294, True))
        Dim lblAddressCtl As HtmlGenericControl = Me.__BuildControllblAddress()
        parser.AddParsedSubObject(lblAddressCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5703, 293, True))
        Dim lblMobileCtl As HtmlGenericControl = Me.__BuildControllblMobile()
        parser.AddParsedSubObject(lblMobileCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5996, 1125, True))
        Dim refnoCtl As HtmlGenericControl = Me.__BuildControlrefno()
        parser.AddParsedSubObject(refnoCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnarslnoCtl As HtmlInputHidden = Me.__BuildControlhdnarslno()
        parser.AddParsedSubObject(hdnarslnoCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnrefslnoCtl As HtmlInputHidden = Me.__BuildControlhdnrefslno()
        parser.AddParsedSubObject(hdnrefslnoCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnrefcancelCtl As HtmlInputHidden = Me.__BuildControlhdnrefcancel()
        parser.AddParsedSubObject(hdnrefcancelCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnFinYearCtl As HtmlInputHidden = Me.__BuildControlhdnFinYear()
        parser.AddParsedSubObject(hdnFinYearCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdneditCtl As HtmlInputHidden = Me.__BuildControlhdnedit()
        parser.AddParsedSubObject(hdneditCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnrefnoCtl As HtmlInputHidden = Me.__BuildControlhdnrefno()
        parser.AddParsedSubObject(hdnrefnoCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7121, 268, True))
        Dim refdateCtl As HtmlGenericControl = Me.__BuildControlrefdate()
        parser.AddParsedSubObject(refdateCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnreasonCtl As HtmlInputHidden = Me.__BuildControlhdnreason()
        parser.AddParsedSubObject(hdnreasonCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                            "))
        Dim hdnauthcodeCtl As HtmlInputHidden = Me.__BuildControlhdnauthcode()
        parser.AddParsedSubObject(hdnauthcodeCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7389, 1280, True))
        Dim advamtCtl As HtmlGenericControl = Me.__BuildControladvamt()
        parser.AddParsedSubObject(advamtCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8669, 503, True))
        Dim lblCancelCtl As HtmlGenericControl = Me.__BuildControllblCancel()
        parser.AddParsedSubObject(lblCancelCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9172, 554, True))
        Dim balamtCtl As HtmlGenericControl = Me.__BuildControlbalamt()
        parser.AddParsedSubObject(balamtCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9726, 794, True))
        Dim txtDescriptionCtl As HtmlTextArea = Me.__BuildControltxtDescription()
        parser.AddParsedSubObject(txtDescriptionCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10520, 1722, True))
        Dim txtRefundAmtCtl As HtmlInputText = Me.__BuildControltxtRefundAmt()
        parser.AddParsedSubObject(txtRefundAmtCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12242, 674, True))
        Dim ddlTypeCtl As DropDownList = Me.__BuildControlDdlType()
        parser.AddParsedSubObject(ddlTypeCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12916, 429, True))
        Dim lblInstrumentNoCtl As HtmlGenericControl = Me.__BuildControllblInstrumentNo()
        parser.AddParsedSubObject(lblInstrumentNoCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    </td>" & vbCrLf & "                                                                    <td>" & vbCrLf & "                                                                        "))
        Dim txtInstrumentNoCtl As TextBox = Me.__BuildControltxtInstrumentNo()
        parser.AddParsedSubObject(txtInstrumentNoCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13345, 417, True))
        Dim lblDateOnInstrumentCtl As HtmlGenericControl = Me.__BuildControllblDateOnInstrument()
        parser.AddParsedSubObject(lblDateOnInstrumentCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    </td>" & vbCrLf & "                                                                    <td>" & vbCrLf & "                                                                        "))
        Dim txtDateOnInstrumentCtl As TextBox = Me.__BuildControltxtDateOnInstrument()
        parser.AddParsedSubObject(txtDateOnInstrumentCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13762, 417, True))
        Dim lblBankNameCtl As HtmlGenericControl = Me.__BuildControllblBankName()
        parser.AddParsedSubObject(lblBankNameCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    </td>" & vbCrLf & "                                                                    <td>" & vbCrLf & "                                                                        "))
        Dim txtBankNameCtl As TextBox = Me.__BuildControltxtBankName()
        parser.AddParsedSubObject(txtBankNameCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                        "))
        Dim ddlBankCtl As DropDownList = Me.__BuildControlddlBank()
        parser.AddParsedSubObject(ddlBankCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                                    </td>" & vbCrLf & "                                                                </tr>" & vbCrLf & "                                                                "))
        Dim trSwipeCtl As HtmlTableRow = Me.__BuildControltrSwipe()
        parser.AddParsedSubObject(trSwipeCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14179, 609, True))
        Dim txtRefundRemarksCtl As HtmlTextArea = Me.__BuildControltxtRefundRemarks()
        parser.AddParsedSubObject(txtRefundRemarksCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14788, 1228, True))
        Dim btDeleteCtl As HtmlButton = Me.__BuildControlbtDelete()
        parser.AddParsedSubObject(btDeleteCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <button id=""btnPrint"" class=""NewButton"" accesskey=""p"" tabindex=""11"" style=""min-width: 100px;" & vbCrLf & "                    height: 30px;"">" & vbCrLf & "                    <u>P</u>rint [Alt+P]</button>" & vbCrLf & "                "))
        Dim btSaveCtl As HtmlButton = Me.__BuildControlbtSave()
        parser.AddParsedSubObject(btSaveCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim btnCancelCtl As HtmlButton = Me.__BuildControlbtnCancel()
        parser.AddParsedSubObject(btnCancelCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <button id=""btnClose"" class=""NewButton"" accesskey=""o"" tabindex=""9"" style=""min-width: 100px;" & vbCrLf & "                    height: 30px;"">" & vbCrLf & "                    Cl<u>o</u>se [Alt+O]</button>" & vbCrLf & "                "))
        Dim btnadvsavCtl As HtmlInputButton = Me.__BuildControlbtnadvsav()
        parser.AddParsedSubObject(btnadvsavCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim btnadventryCtl As HtmlInputButton = Me.__BuildControlbtnadventry()
        parser.AddParsedSubObject(btnadventryCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16016, 805, True))
        Dim txtreasonCtl As TextBox = Me.__BuildControltxtreason()
        parser.AddParsedSubObject(txtreasonCtl)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16821, 256, True))
        Dim ddlAuthorityCtl As DropDownList = Me.__BuildControlDdlAuthority()
        parser.AddParsedSubObject(ddlAuthorityCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        </td>" & vbCrLf & "                    </tr>" & vbCrLf & "                </table>" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlTriggerAdvSave() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnadvsav"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlTriggerAdvEntry() As AsyncPostBackTrigger
        Dim trigger As AsyncPostBackTrigger = New AsyncPostBackTrigger()
        trigger.ControlID = "btnadventry"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlPanelTriggers(ByVal triggers As UpdatePanelTriggerCollection)
        Dim saveTrigger As AsyncPostBackTrigger = Me.__BuildControlTriggerAdvSave()
        triggers.Add(saveTrigger)
        Dim entryTrigger As AsyncPostBackTrigger = Me.__BuildControlTriggerAdvEntry()
        triggers.Add(entryTrigger)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlUpdatePanel1() As UpdatePanel
        Dim ctrl As UpdatePanel = New UpdatePanel()
        Me.UpdatePanel1 = ctrl
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControlPanelContent))
        ctrl.ID = "UpdatePanel1"
        Me.__BuildControlPanelTriggers(ctrl.Triggers)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.form1 = ctrl
        ctrl.ID = "form1"
        Dim scriptManagerCtl As ScriptManager
        Dim loadMessageCtl As UpdateProgress
        Dim updatePanelCtl As UpdatePanel
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        scriptManagerCtl = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManagerCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        loadMessageCtl = Me.__BuildControldivLoadMessage()
        parser.AddParsedSubObject(loadMessageCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "    </div>" & vbCrLf & "    "))
        updatePanelCtl = Me.__BuildControlUpdatePanel1()
        parser.AddParsedSubObject(updatePanelCtl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <iframe id=""ifrmPrint"" style=""display: none;""></iframe>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal page As op_advancerefund_aspx)
        Me.InitializeCulture()
        Dim formCtl As HtmlForm = Me.__BuildControlform1()
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(formCtl)
        page.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__RenderPage))
    End Sub

    Private Sub __RenderPage(ByVal writer As HtmlTextWriter, ByVal parameterContainer As Control)
        Me.WriteUTF8ResourceString(writer, 17077, 1454, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("rfslno")))
        Me.WriteUTF8ResourceString(writer, 18531, 1022, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Nsubmenuid")))
        writer.Write("' + '&Submenuid=' + '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Submenuid")))
        writer.Write("' + '&Module=' + '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        Me.WriteUTF8ResourceString(writer, 19553, 4572, True)
        writer.Write(Me.Session("HoCode"))
        writer.Write("';" & vbCrLf & "                        paramData.module = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("';" & vbCrLf & "                        paramData.RRCSlno = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("RRC_SLNO")))
        Me.WriteUTF8ResourceString(writer, 24125, 25674, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("'.length > 0) {" & vbCrLf & "                    var Modules = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        Me.WriteUTF8ResourceString(writer, 49799, 962, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("'.length > 0) {" & vbCrLf & "                    Modules = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("';" & vbCrLf & "                }" & vbCrLf & "                else {" & vbCrLf & "                    Modules = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Cmodule")))
        Me.WriteUTF8ResourceString(writer, 50761, 764, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("'.length > 0) {" & vbCrLf & "                    var Modules = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        Me.WriteUTF8ResourceString(writer, 51525, 570, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("'.length > 0) {" & vbCrLf & "                        var Modules = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        Me.WriteUTF8ResourceString(writer, 52095, 1426, True)
        writer.Write(DateTime.Today.ToString("dd/MM/yyyy"))
        Me.WriteUTF8ResourceString(writer, 53521, 19112, True)
        writer.Write(Me.Session("HoCode"))
        writer.Write("';" & vbCrLf & "                paramData.module = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        writer.Write("';" & vbCrLf & "                paramData.RRCSlno = '")
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("RRC_SLNO")))
        Me.WriteUTF8ResourceString(writer, 72633, 6958, True)
        writer.Write(HttpUtility.JavaScriptStringEncode(Me.Request("Module")))
        Me.WriteUTF8ResourceString(writer, 79591, 4213, True)
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1590729059
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
