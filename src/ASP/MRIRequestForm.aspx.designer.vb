Option Strict On
Option Explicit On

Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Public Class emr_mrirequestform_aspx
    Inherits Global.EMR_MRIRequestForm

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/EMR/MRIRequestForm.aspx"
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/EMR/MRIRequestForm.aspx"
            dependencies(1) = "~/EMR/MRIRequestForm.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim result As HtmlMeta
        Dim meta As HtmlMeta = New HtmlMeta()
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
        meta.Content = "text/html; charset=utf-8"
        result = meta
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim result As HtmlTitle
        Dim pageTitle As HtmlTitle = New HtmlTitle()
        Dim parser As IParserAccessor = pageTitle
        parser.AddParsedSubObject(New LiteralControl("MRI Request Form"))
        result = pageTitle
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim result As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        result = link
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlLink
        Dim result As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "../css/EMRStyle.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        result = link
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As HtmlLink
        Dim result As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "../css/EMRPatientRecord.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        result = link
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As HtmlLink
        Dim result As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.min.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        result = link
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As HtmlLink
        Dim result As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "../CSS/jquery.datetimepicker.css"
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        result = link
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim result As HtmlHead
        Dim headControl As HtmlHead = New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControl__control3()
        Dim pageTitle As HtmlTitle
        Dim link1, link2, link3, link4, link5 As HtmlLink
        Dim parser As IParserAccessor = headControl
        parser.AddParsedSubObject(meta)
        pageTitle = __BuildControl__control4()
        parser.AddParsedSubObject(pageTitle)
        link1 = __BuildControl__control5()
        parser.AddParsedSubObject(link1)
        link2 = __BuildControl__control6()
        parser.AddParsedSubObject(link2)
        link3 = __BuildControl__control7()
        parser.AddParsedSubObject(link3)
        link4 = __BuildControl__control8()
        parser.AddParsedSubObject(link4)
        link5 = __BuildControl__control9()
        parser.AddParsedSubObject(link5)
        headControl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control2))
        result = headControl
        Return result
    End Function

    Private Sub __Render__control2(__w As HtmlTextWriter, parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 0, 614, True)
        parameterContainer.Controls(5).RenderControl(__w)
        parameterContainer.Controls(6).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 614, 590, True)
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
        __w.Write("';" & vbCrLf & "                paramData.docode = '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("';" & vbCrLf & "                paramData.visitNo = '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        Me.WriteUTF8ResourceString(__w, 1204, 2339, True)
        __w.Write(System.DateTime.Today.ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture))
        __w.Write("');" & vbCrLf & "            $('body').on('click', '#chkApp', '', function () {" & vbCrLf & "                if ($(this).is("":checked"")) {" & vbCrLf & "                    $(""#TxtAppDate"").removeAttr(""disabled"");" & vbCrLf & "                    $(""#TxtAppDate"").val('")
        __w.Write(System.DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture))
        Me.WriteUTF8ResourceString(__w, 3543, 712, True)
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("OPIP")))
        __w.Write("';" & vbCrLf & "                var url = """";" & vbCrLf & "                url = ""../EMR/PrintPreview.aspx?Page=MRIREQUESTFORM&PT_NO="" + '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("PT_NO")))
        __w.Write("' + ""&DoCode="" + '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
        __w.Write("' + ""&Popup=Y&VisitNo="" + '")
        __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("VisitNo")))
        Me.WriteUTF8ResourceString(__w, 4255, 3499, True)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim result As ScriptManager
        Dim manager As ScriptManager = New ScriptManager()
        ScriptManager1 = manager
        manager.ID = "ScriptManager1"
        result = manager
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""divLoadStatus"" style=""top: 40px"">" & vbCrLf & "                Working...Please Wait..." & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlupdateProgress1() As UpdateProgress
        Dim result As UpdateProgress
        Dim progress As UpdateProgress = New UpdateProgress()
        updateProgress1 = progress
        progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
        progress.ID = "updateProgress1"
        result = progress
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControllblTitle() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim label As HtmlGenericControl = New HtmlGenericControl("label")
        lblTitle = label
        label.ID = "lblTitle"
        Dim parser As IParserAccessor = label
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                MRI Request Form" & vbCrLf & "            "))
        result = label
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDate() As HtmlInputText
        Dim result As HtmlInputText
        Dim input As HtmlInputText = New HtmlInputText()
        txtDate = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "txtDate"
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 118px;")
        CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(input, IAttributeAccessor).SetAttribute("readonly", "readonly")
        result = input
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlchkApp() As HtmlInputCheckBox
        Dim result As HtmlInputCheckBox
        Dim checkBox As HtmlInputCheckBox = New HtmlInputCheckBox()
        chkApp = checkBox
        CType(checkBox, IAttributeAccessor).SetAttribute("type", "checkbox")
        checkBox.ID = "chkApp"
        CType(checkBox, IAttributeAccessor).SetAttribute("style", "vertical-align: middle;" & vbCrLf & "                margin-left: 20px;")
        result = checkBox
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTxtAppDate() As HtmlInputText
        Dim result As HtmlInputText
        Dim input As HtmlInputText = New HtmlInputText()
        TxtAppDate = input
        CType(input, IAttributeAccessor).SetAttribute("type", "text")
        input.ID = "TxtAppDate"
        CType(input, IAttributeAccessor).SetAttribute("style", "width: 135px;")
        CType(input, IAttributeAccessor).SetAttribute("readonly", "readonly")
        input.Disabled = True
        result = input
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtClinicalFindings() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim textArea As HtmlTextArea = New HtmlTextArea()
        txtClinicalFindings = textArea
        textArea.ID = "txtClinicalFindings"
        CType(textArea, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 97%;" & vbCrLf & "                            height: 64px;")
        result = textArea
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtDiagnosis() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim textArea As HtmlTextArea = New HtmlTextArea()
        txtDiagnosis = textArea
        textArea.ID = "txtDiagnosis"
        CType(textArea, IAttributeAccessor).SetAttribute("maxlength", "2000")
        CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 95.5%; height: 64px;")
        result = textArea
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivRoutineDet() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim div As HtmlGenericControl = New HtmlGenericControl("div")
        divRoutineDet = div
        div.ID = "divRoutineDet"
        CType(div, IAttributeAccessor).SetAttribute("class", "LGBorder")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        result = div
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControltxtOther() As HtmlTextArea
        Dim result As HtmlTextArea
        Dim textArea As HtmlTextArea = New HtmlTextArea()
        txtOther = textArea
        textArea.ID = "txtOther"
        CType(textArea, IAttributeAccessor).SetAttribute("maxlength", "500")
        CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 97%;")
        result = textArea
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivSpecialDet() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim div As HtmlGenericControl = New HtmlGenericControl("div")
        divSpecialDet = div
        div.ID = "divSpecialDet"
        CType(div, IAttributeAccessor).SetAttribute("class", "LGBorder")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        result = div
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControloptYes() As HtmlInputRadioButton
        Dim result As HtmlInputRadioButton
        Dim radio As HtmlInputRadioButton = New HtmlInputRadioButton()
        optYes = radio
        CType(radio, IAttributeAccessor).SetAttribute("type", "radio")
        radio.ID = "optYes"
        radio.Name = "optYes"
        result = radio
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControloptNo() As HtmlInputRadioButton
        Dim result As HtmlInputRadioButton
        Dim radio As HtmlInputRadioButton = New HtmlInputRadioButton()
        optNo = radio
        CType(radio, IAttributeAccessor).SetAttribute("type", "radio")
        radio.ID = "optNo"
        radio.Name = "optYes"
        radio.Checked = True
        result = radio
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControldivOtherDet() As HtmlGenericControl
        Dim result As HtmlGenericControl
        Dim div As HtmlGenericControl = New HtmlGenericControl("div")
        divOtherDet = div
        div.ID = "divOtherDet"
        CType(div, IAttributeAccessor).SetAttribute("class", "LGBorder")
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        result = div
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlbtnShowPrint() As HtmlButton
        Dim result As HtmlButton
        Dim button As HtmlButton = New HtmlButton()
        btnShowPrint = button
        CType(button, IAttributeAccessor).SetAttribute("type", "button")
        button.ID = "btnShowPrint"
        CType(button, IAttributeAccessor).SetAttribute("class", "NewButton")
        CType(button, IAttributeAccessor).SetAttribute("accesskey", "p")
        button.Disabled = True
        Dim parser As IParserAccessor = button
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "            <img src=""../Img/print.png"" />Print [Alt+P]"))
        result = button
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlfrmMRIRequest() As HtmlForm
        Dim result As HtmlForm
        Dim htmlFormControl As HtmlForm = New HtmlForm()
        frmMRIRequest = htmlFormControl
        htmlFormControl.ID = "frmMRIRequest"
        Dim manager As ScriptManager
        Dim otherArea As HtmlTextArea
        Dim specialDiv As HtmlGenericControl
        Dim yesRadio, noRadio As HtmlInputRadioButton
        Dim otherDiv As HtmlGenericControl
        Dim printButton As HtmlButton
        Dim progress As UpdateProgress
        Dim titleLabel As HtmlGenericControl
        Dim dateInput As HtmlInputText
        Dim appointmentCheck As HtmlInputCheckBox
        Dim appointmentInput As HtmlInputText
        Dim findingsArea, diagnosisArea As HtmlTextArea
        Dim routineDiv As HtmlGenericControl
        Dim parser As IParserAccessor = htmlFormControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        manager = __BuildControlScriptManager1()
        parser.AddParsedSubObject(manager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        progress = __BuildControlupdateProgress1()
        parser.AddParsedSubObject(progress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div id=""SummaryDiv"" style=""width: 100%; padding: 3px !important; box-sizing: border-box;"">" & vbCrLf & "        <div class=""TitleDisplay"">" & vbCrLf & "            "))
        titleLabel = __BuildControllblTitle()
        parser.AddParsedSubObject(titleLabel)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7754, 596, True))
        dateInput = __BuildControltxtDate()
        parser.AddParsedSubObject(dateInput)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        appointmentCheck = __BuildControlchkApp()
        parser.AddParsedSubObject(appointmentCheck)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <label for=""chkApp"" style=""cursor: pointer;"">" & vbCrLf & "                Appointment Date</label>" & vbCrLf & "            "))
        appointmentInput = __BuildControlTxtAppDate()
        parser.AddParsedSubObject(appointmentInput)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8350, 561, True))
        findingsArea = __BuildControltxtClinicalFindings()
        parser.AddParsedSubObject(findingsArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8911, 348, True))
        diagnosisArea = __BuildControltxtDiagnosis()
        parser.AddParsedSubObject(diagnosisArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9259, 310, True))
        routineDiv = __BuildControldivRoutineDet()
        parser.AddParsedSubObject(routineDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div class=""LGBorder"" style=""color: Black;"">" & vbCrLf & "                <label style=""margin-top: 5px; display: inline-block;"">" & vbCrLf & "                    If Any Other</label>" & vbCrLf & "                "))
        otherArea = __BuildControltxtOther()
        parser.AddParsedSubObject(otherArea)
        parser.AddParsedSubObject(New LiteralControl("</div>" & vbCrLf & "        </div>" & vbCrLf & "        <div id=""divSpecial"" style=""width: 34%; margin-top: 2px; float: left; margin-right: 2px;""" & vbCrLf & "            class=""LGBorder"">" & vbCrLf & "            <div class=""SubText"">" & vbCrLf & "                MRI SPECIAL STUDIES</div>" & vbCrLf & "            "))
        specialDiv = __BuildControldivSpecialDet()
        parser.AddParsedSubObject(specialDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9569, 397, True))
        yesRadio = __BuildControloptYes()
        parser.AddParsedSubObject(yesRadio)
        parser.AddParsedSubObject(New LiteralControl("<label for=""optYes""" & vbCrLf & "                    style=""cursor: pointer;"">Yes</label>" & vbCrLf & "                "))
        noRadio = __BuildControloptNo()
        parser.AddParsedSubObject(noRadio)
        parser.AddParsedSubObject(New LiteralControl("<label for=""optNo""" & vbCrLf & "                    style=""cursor: pointer;"">No</label>" & vbCrLf & "            </div>" & vbCrLf & "            "))
        otherDiv = __BuildControldivOtherDet()
        parser.AddParsedSubObject(otherDiv)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9966, 261, True))
        printButton = __BuildControlbtnShowPrint()
        parser.AddParsedSubObject(printButton)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10227, 344, True))
        result = htmlFormControl
        Return result
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(__ctrl As emr_mrirequestform_aspx)
        InitializeCulture()
        Dim headControl As HtmlHead
        Dim htmlFormControl As HtmlForm
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf))
        headControl = __BuildControl__control2()
        parser.AddParsedSubObject(headControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        htmlFormControl = __BuildControlfrmMRIRequest()
        parser.AddParsedSubObject(htmlFormControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -992094438
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
