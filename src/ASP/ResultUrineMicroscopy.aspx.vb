' Builds the whole control tree for a lab result entry page for urine microscopy. The head holds a
' meta tag, a title and five stylesheet links, and the form holds a ScriptManager, an
' UpdateProgress and an UpdatePanel whose template lays out the patient header, six result inputs,
' remarks, technician, checkboxes, buttons and hidden fields. FrameworkInitialize starts the build
' through __BuildControlTree, and each builder calls smaller builders in document order, so the
' order of the AddParsedSubObject calls fixes the render order. Static markup comes from inline
' LiteralControls or from offset and length slices of one shared string resource, which the
' constructor reads once under the shared __initialized flag. Every builder that gives its control
' an ID also stores that control in the inherited field of the same name, so
' LabResult_ResultUrineMicrology code can reach it.
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
''' <summary>
''' The page type itself. Implementing IRequiresSessionState makes ASP.NET load read-write session
''' state for each request it serves, so the inherited code can read and write Session.
''' </summary>
<System.Runtime.CompilerServices.CompilerGlobalScope()> _
Public Class labresult_resulturinemicroscopy_aspx
    Inherits Global.LabResult_ResultUrineMicrology
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' A shared flag, one for all instances in the AppDomain. Once it is True, later constructors
    ''' skip reading the resource and resolving dependencies, and they reuse the two shared fields
    ''' below.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the page's string resource. FrameworkInitialize hands it to SetStringResourcePointer
    ''' at offset 0, and every offset and length pair passed to WriteUTF8ResourceString or
    ''' CreateResourceBasedLiteralControl indexes into this one block.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Holds the wrapped list of the two files the page depends on. FrameworkInitialize attaches it
    ''' to every instance, not just the first.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        ' This is an instance property, so it is set on every construction, while the shared
        ' resource and dependency fields are filled only once.
        Me.AppRelativeVirtualPath = "~/LabResult/ResultUrineMicroscopy.aspx"
        ' Only the first instance to get here fills the shared fields. Later instances find them
        ' already set and skip this block.
        If Not __initialized Then
            __stringResource = Me.ReadStringResource()
            ' In VB the array bound is the upper index, so dependencies(1) has two slots, 0 and 1,
            ' one for the markup file and one for its .vb file.
            Dim dependencies(1) As String
            dependencies(0) = "~/LabResult/ResultUrineMicroscopy.aspx"
            dependencies(1) = "~/LabResult/ResultUrineMicroscopy.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ' Set last, after both shared fields hold values, so a later instance that sees True
            ' never reads an unassigned field.
            __initialized = True
        End If
        ' ScriptTimeout is measured in seconds and applies to the current request. It runs on
        ' every construction, outside the one-time block, because each request gets its own page
        ' instance.
        Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off name-based event wiring. A handler such as Page_Load in the base
    ''' class runs only if it is attached explicitly, for example with a Handles clause.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Emits the http-equiv Content-Type meta tag with a UTF-8 charset. The http-equiv name is
    ''' written as a raw attribute through IAttributeAccessor, and only Content goes through the
    ''' typed property.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlMeta
        Dim ctrl As New HtmlMeta()
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "Content-Type")
        ctrl.Content = "text/html; charset=utf-8"
        Return ctrl
    End Function

    ''' <summary>
    ''' The title text is a single LiteralControl child of the HtmlTitle, not a value set through a
    ''' property. To change the visible title here, change this literal.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("Lab Result Entry :: Urine Microscopy"))
        Return ctrl
    End Function

    ''' <summary>
    ''' First of five link builders that all have the same shape: an href plus raw rel and type
    ''' attributes. The hrefs are relative to the page's folder ~/LabResult/, so
    ''' "../css/EMRStyle.css" resolves to ~/css/EMRStyle.css.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../css/EMRStyle.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape as the previous link builder, pointing at the patient-record stylesheet in the
    ''' same css folder.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../css/EMRPatientRecord.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape again. The stylesheet order in the head follows the order in which
    ''' __BuildControl__control2 adds these links.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../css/NSStyle.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Links the jQuery UI theme stylesheet, which the head adds as its sixth child, at index 5.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Links the date-time picker stylesheet. Its path differs from the others only in the case of
    ''' the folder name.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control9() As HtmlLink
        Dim ctrl As New HtmlLink()
        ctrl.Href = "../CSS/jquery.datetimepicker.css"
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text/css")
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds exactly seven children in a fixed order: meta, title, then five links, taking indices 0
    ''' to 6. __Render__control2 renders by those fixed indices, so adding, removing or reordering a
    ''' child here also requires changing that method.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        Dim meta As HtmlMeta = Me.__BuildControl__control3()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(meta)
        Dim pageTitle As HtmlTitle = Me.__BuildControl__control4()
        parser.AddParsedSubObject(pageTitle)
        Dim styleLink As HtmlLink = Me.__BuildControl__control5()
        parser.AddParsedSubObject(styleLink)
        Dim recordLink As HtmlLink = Me.__BuildControl__control6()
        parser.AddParsedSubObject(recordLink)
        Dim nsLink As HtmlLink = Me.__BuildControl__control7()
        parser.AddParsedSubObject(nsLink)
        Dim jqueryUiLink As HtmlLink = Me.__BuildControl__control8()
        parser.AddParsedSubObject(jqueryUiLink)
        Dim datePickerLink As HtmlLink = Me.__BuildControl__control9()
        parser.AddParsedSubObject(datePickerLink)
        ' Replaces the head's default child rendering with __Render__control2. That method renders
        ' the seven children and then writes extra resource markup, which contains the close
        ' button's client ID, before the head closes.
        ctrl.SetRenderMethodDelegate(AddressOf Me.__Render__control2)
        Return ctrl
    End Function

    ''' <summary>
    ''' First renders children 0 to 6. Then it writes resource bytes from offset 0 for 10363 bytes,
    ''' then btnclose.ClientID, then 3416 bytes from offset 10363. That second slice ends at 10363 +
    ''' 3416 = 13779, which is exactly where the first slice in __BuildControl__control11 begins. A
    ''' head with fewer than seven children makes Controls(6) throw ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub __Render__control2(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        parameterContainer.Controls(0).RenderControl(__w)
        parameterContainer.Controls(1).RenderControl(__w)
        parameterContainer.Controls(2).RenderControl(__w)
        parameterContainer.Controls(3).RenderControl(__w)
        parameterContainer.Controls(4).RenderControl(__w)
        parameterContainer.Controls(5).RenderControl(__w)
        parameterContainer.Controls(6).RenderControl(__w)
        Me.WriteUTF8ResourceString(__w, 0, 10363, True)
        ' btnclose is assigned only when the UpdatePanel template in __BuildControl__control11 is
        ' instantiated. That must happen before the head renders, or this line throws a
        ' NullReferenceException. Because the ClientID is read at render time, it already carries
        ' any naming-container prefix.
        __w.Write(btnclose.ClientID)
        Me.WriteUTF8ResourceString(__w, 10363, 3416, True)
    End Sub

    ''' <summary>
    ''' UpdateProgress and UpdatePanel require a ScriptManager on the page, and it must come before
    ''' them in the control tree. That is why the form builder adds it first.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlScriptManager1() As ScriptManager
        Dim ctrl As New ScriptManager()
        ScriptManager1 = ctrl
        ctrl.ID = "ScriptManager1"
        Return ctrl
    End Function

    ''' <summary>
    ''' Body of the progress template, a single literal div with a wait message. UpdateProgress
    ''' calls it each time it instantiates its template, so it creates a new literal each time.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control10(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divLoadStatus"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
    End Sub

    ''' <summary>
    ''' No AssociatedUpdatePanelID is set, so this progress display appears for an asynchronous
    ''' postback from any UpdatePanel on the page, not only from updMessage.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControldivLoadMessage() As UpdateProgress
        Dim ctrl As New UpdateProgress()
        divLoadMessage = ctrl
        ' Wraps __BuildControl__control10 in a CompiledTemplateBuilder. The wait markup is
        ' therefore built only when the UpdateProgress instantiates the template, not here.
        ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
        ctrl.ID = "divLoadMessage"
        Return ctrl
    End Function

    ''' <summary>
    ''' A patient header div whose only child is a whitespace literal. Setting InnerText or
    ''' InnerHtml on DivPtId through the field replaces that literal.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivPtId() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivPtId = ctrl
        ' Sets the owning template control to this page, so relative URLs and resource lookups on
        ' the div resolve against the page.
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtId"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' A hidden input. Its Value goes back and forth with each form post, including async posts
    ''' from inside the UpdatePanel, so it carries the patient number from one request to the next
    ''' without being shown.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnPatientNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnPatientNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnPatientNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same pattern as DivPtId. It starts with whitespace only, and DivPtName is the field used to
    ''' put content into it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivPtName() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivPtName = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtName"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Same pattern again, with a single-space inline style and the textStyle class. The literal
    ''' before it in the template labels this cell Gender/Age.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivPtAge() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivPtAge = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivPtAge"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", " ")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Floated left with a negative top margin of 10px, so it is pulled up into the preceding row.
    ''' Its only content as built is whitespace.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControldivLgnd() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        divLgnd = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "divLgnd"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "border: none; float: left;margin-right:0px; margin-top: -10px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "DivAsTXT")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Bill number display. It is followed by two hidden inputs that carry hdnBillBookNo and
    ''' hdnBillNo across posts.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivBillNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivBillNo = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivBillNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Together with hdnBillNo, it is posted back so bill identifiers can survive postbacks even
    ''' while the display div shows other text.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnBillBookNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnBillBookNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnBillBookNo"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnBillNo() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnBillNo = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnBillNo"
        Return ctrl
    End Function

    ''' <summary>
    ''' Builds the inner value div. It is called only from __BuildControlDivSample, so DivSampleNo
    ''' is set only when DivSample is built.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivSampleNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivSampleNo = ctrl
        ctrl.ID = "DivSampleNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds three children in order: a literal label "Sample#", the nested DivSampleNo, and
    ''' trailing whitespace. Because of that nesting, the DivSample and DivSampleNo fields are
    ''' filled together.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivSample() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivSample = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivSample"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Sample#</div>" & vbCrLf & "                                "))
        Dim sampleNoDiv As HtmlGenericControl = Me.__BuildControlDivSampleNo()
        parser.AddParsedSubObject(sampleNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' First of three hidden age fields, hdnDayAge, hdnMothAge and hdnYearAge. The template adds
    ''' them in that order right after the sample cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnDayAge() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnDayAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDayAge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnMothAge() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnMothAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnMothAge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnYearAge() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnYearAge = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnYearAge"
        Return ctrl
    End Function

    ''' <summary>
    ''' Hidden field posted alongside the age fields. The template adds it after hdnYearAge in the
    ''' same table cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnSex() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnSex = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnSex"
        Return ctrl
    End Function

    ''' <summary>
    ''' Doctor display div. hdnDoctorCode follows it in the same cell, so it can hold a code while
    ''' this div holds text.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivDoctor() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivDoctor = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivDoctor"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnDoctorCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnDoctorCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnDoctorCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Carries a right margin of 4px and no textStyle class, unlike the other header divs.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivpatType() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivpatType = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivpatType"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-right: 4px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Hospital or clinic display, paired with the hidden hdnHospitalCode that the template adds
    ''' right after it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivHospitalClinic() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivHospitalClinic = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivHospitalClinic"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnHospitalCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnHospitalCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnHospitalCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' Built only through __BuildControlDivworkList, the same nesting that DivSample uses for
    ''' DivSampleNo.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivworkListNo() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivworkListNo = ctrl
        ctrl.ID = "DivworkListNo"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "textStyle")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds a "WorkList#" label literal, the nested DivworkListNo, and whitespace. Building this
    ''' div also fills the DivworkListNo field.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlDivworkList() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        DivworkList = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "DivworkList"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    WorkList#</div>" & vbCrLf & "                                "))
        Dim workListNoDiv As HtmlGenericControl = Me.__BuildControlDivworkListNo()
        parser.AddParsedSubObject(workListNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' ApplyStyleSheetSkin runs before the other properties are set, so any stylesheet skin from
    ''' the page theme is applied first and the values below override it. The "Style" attribute goes
    ''' into the Attributes collection and renders as written.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlLBLtest() As Label
        Dim ctrl As New Label()
        LBLtest = ctrl
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        CType(ctrl, IAttributeAccessor).SetAttribute("Style", "text-align:left;")
        ctrl.ID = "LBLtest"
        ' Starts empty. Any text shown in this label must be set through LBLtest at run time.
        ctrl.Text = ""
        Return ctrl
    End Function

    ''' <summary>
    ''' First of six result inputs with the same shape. MaxLength 10 renders a maxlength attribute
    ''' that only the browser enforces, so the server can still receive a longer value in a crafted
    ''' post.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtPusCells() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtPusCells = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Pus Cells")
        ctrl.ID = "txtPusCells"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape as txtPusCells: a 10-character browser limit, the Mandatory class, and a
    ''' placeholder that names the field.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtRBC() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtRBC = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "RBC")
        ctrl.ID = "txtRBC"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape. The template puts it in the third result cell, 8% wide and left-aligned.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtEpith() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtEpith = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Epith")
        ctrl.ID = "txtEpith"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape. Its placeholder and ID are the only differences from the other result inputs.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtCrystal() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtCrystal = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Crystal")
        ctrl.ID = "txtCrystal"
        Return ctrl
    End Function

    ''' <summary>
    ''' Same shape, placed in the fifth result cell.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtCast() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtCast = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Cast")
        ctrl.ID = "txtCast"
        Return ctrl
    End Function

    ''' <summary>
    ''' The last of the six result inputs. It is followed by the resource slice at offset 17691, 597
    ''' bytes long.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtParasite() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtParasite = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        ctrl.MaxLength = 10
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Parasite")
        ctrl.ID = "txtParasite"
        Return ctrl
    End Function

    ''' <summary>
    ''' HtmlTextArea has no MaxLength property, so the 30-character limit is written as a raw
    ''' maxlength attribute. Only the browser applies it. Rows 2 sets the starting height, and the
    ''' style lets the user resize it vertically only.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtRemarks() As HtmlTextArea
        Dim ctrl As New HtmlTextArea()
        txtRemarks = ctrl
        ctrl.TemplateControl = Me
        ctrl.Rows = 2
        ctrl.ID = "txtRemarks"
        CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "30")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 98%;resize:vertical; ")
        Return ctrl
    End Function

    ''' <summary>
    ''' No MaxLength is set here, unlike the result inputs. Its class string holds two classes,
    ''' Mandatory and clsDictList, separated by a space.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControltxtEnteredBy() As HtmlInputText
        Dim ctrl As New HtmlInputText()
        txtEnteredBy = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
        CType(ctrl, IAttributeAccessor).SetAttribute("placeholder", "Lab Technician")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 52%;")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory clsDictList")
        ctrl.ID = "txtEnteredBy"
        Return ctrl
    End Function

    ''' <summary>
    ''' On postback, HtmlInputCheckBox reads the absence of its name in the form data as unchecked.
    ''' An unchecked box therefore sets Checked back to False instead of keeping an earlier value.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlchkProvisionalResult() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkProvisionalResult = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "chkProvisionalResult"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        Return ctrl
    End Function

    ''' <summary>
    ''' The second checkbox, placed 10px to the right of the "Provisional Result" label. No label
    ''' literal follows it in this template.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlchkHideResult() As HtmlInputCheckBox
        Dim ctrl As New HtmlInputCheckBox()
        chkHideResult = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "chkHideResult"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 10px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
        Return ctrl
    End Function

    ''' <summary>
    ''' Value is the visible caption and title is the tooltip. The class "NewButton" gives it the
    ''' same styling as the other action buttons.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnViewpreResult() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnViewpreResult = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnViewpreResult"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;height:30px;")
        ctrl.Value = "View Previous"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Click Here To View previous entered result in  same bill")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
        Return ctrl
    End Function

    ''' <summary>
    ''' The accesskey S matches the "[Alt+S]" hint in its caption. If you change one, change the
    ''' other so the hint stays accurate.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnSave() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnSave = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;height:30px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "S")
        ctrl.Value = "Save[Alt+S]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Save Result")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton eventSave")
        Return ctrl
    End Function

    ''' <summary>
    ''' A submit input hidden with display:none, so the user cannot click it directly. It is the
    ''' control named by the UpdatePanel's async trigger, so its ServerClick posts back without a
    ''' full page refresh.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnTempSave() As HtmlInputSubmit
        Dim ctrl As New HtmlInputSubmit()
        btnTempSave = ctrl
        ctrl.TemplateControl = Me
        ctrl.ID = "btnTempSave"
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "submit")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 30px; width: 100px;display :none ")
        Return ctrl
    End Function

    ''' <summary>
    ''' The accesskey P matches the "[Alt+P]" caption. Its class "eventPreview" sets it apart from
    ''' the save and close buttons.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnPrint() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnPrint = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnPrint"
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "P")
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;height:30px;")
        ctrl.Value = "Print[Alt+P]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Print Result")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton eventPreview")
        Return ctrl
    End Function

    ''' <summary>
    ''' Besides being added to the template, this button's ClientID is also written into the head
    ''' markup by __Render__control2. Renaming its ID changes both places.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlbtnclose() As HtmlInputButton
        Dim ctrl As New HtmlInputButton()
        btnclose = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
        ctrl.ID = "btnclose"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100px;height:30px;")
        CType(ctrl, IAttributeAccessor).SetAttribute("accesskey", "O")
        ctrl.Value = "Close[Alt+O]"
        CType(ctrl, IAttributeAccessor).SetAttribute("title", "Close Window")
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton eventNew")
        Return ctrl
    End Function

    ''' <summary>
    ''' Start of a run of eight hidden inputs, hdnLabTechName through hdnExistingSerial, that the
    ''' template adds after the close button, each separated by a whitespace literal.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnLabTechName() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnLabTechName = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnLabTechName"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnLabTechCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnLabTechCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnLabTechCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnOutletCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnOutletCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnOutletCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' A hidden input like its neighbours. Any value placed in it on the server or in the browser
    ''' is posted back with the next form submit.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnRequiredAction() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnRequiredAction = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnRequiredAction"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnUserCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnUserCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnUserCode"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnTestGroup() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnTestGroup = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTestGroup"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnTestCode() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnTestCode = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnTestCode"
        Return ctrl
    End Function

    ''' <summary>
    ''' The last hidden input in the template. The closing literal that ends the table and its
    ''' enclosing divs comes right after it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlhdnExistingSerial() As HtmlInputHidden
        Dim ctrl As New HtmlInputHidden()
        hdnExistingSerial = ctrl
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
        ctrl.ID = "hdnExistingSerial"
        Return ctrl
    End Function

    ''' <summary>
    ''' Content template of updMessage, building the whole entry area in document order. Resource
    ''' slices and inline literals alternate, and the slices run back to back: 13779+886=14665,
    ''' +280=14945, +280=15225, +298=15523, +606=16129, +1562=17691, +597=18288, +988=19276,
    ''' +784=20060, +591=20651. Each instantiation creates new controls and reassigns every field it
    ''' touches.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        ' Starts at 13779, the exact offset where the head's last slice ended, so the two regions
        ' of the resource do not overlap.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13779, 886, True))
        Dim ptIdDiv As HtmlGenericControl = Me.__BuildControlDivPtId()
        parser.AddParsedSubObject(ptIdDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim patientNoHidden As HtmlInputHidden = Me.__BuildControlhdnPatientNo()
        parser.AddParsedSubObject(patientNoHidden)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14665, 280, True))
        Dim ptNameDiv As HtmlGenericControl = Me.__BuildControlDivPtName()
        parser.AddParsedSubObject(ptNameDiv)
        ' Inline literals like this one close one table cell and open the next. Editing them must
        ' keep the cells balanced with the markup coming from the resource slices.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td style=""width:38%"">" & vbCrLf & "                                  <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Gender/Age</div>" & vbCrLf & "                                "))
        Dim ptAgeDiv As HtmlGenericControl = Me.__BuildControlDivPtAge()
        parser.AddParsedSubObject(ptAgeDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
        Dim legendDiv As HtmlGenericControl = Me.__BuildControldivLgnd()
        parser.AddParsedSubObject(legendDiv)
        ' This slice of 280 bytes sits between the legend div and the bill number div, so the
        ' table structure around the bill cell comes from the resource.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14945, 280, True))
        Dim billNoDiv As HtmlGenericControl = Me.__BuildControlDivBillNo()
        parser.AddParsedSubObject(billNoDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim billBookNoHidden As HtmlInputHidden = Me.__BuildControlhdnBillBookNo()
        parser.AddParsedSubObject(billBookNoHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim billNoHidden As HtmlInputHidden = Me.__BuildControlhdnBillNo()
        parser.AddParsedSubObject(billNoHidden)
        ' Closes the bill cell and opens the sample cell. The hidden age and sex inputs that
        ' follow share that cell with DivSample.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         " & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                           "))
        Dim sampleDiv As HtmlGenericControl = Me.__BuildControlDivSample()
        parser.AddParsedSubObject(sampleDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim dayAgeHidden As HtmlInputHidden = Me.__BuildControlhdnDayAge()
        parser.AddParsedSubObject(dayAgeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim monthAgeHidden As HtmlInputHidden = Me.__BuildControlhdnMothAge()
        parser.AddParsedSubObject(monthAgeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim yearAgeHidden As HtmlInputHidden = Me.__BuildControlhdnYearAge()
        parser.AddParsedSubObject(yearAgeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                " & vbCrLf & "                                "))
        Dim sexHidden As HtmlInputHidden = Me.__BuildControlhdnSex()
        parser.AddParsedSubObject(sexHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                <div class=""bedshift_popup_txt1"">" & vbCrLf & "                                    Doctor</div>" & vbCrLf & "                                "))
        Dim doctorDiv As HtmlGenericControl = Me.__BuildControlDivDoctor()
        parser.AddParsedSubObject(doctorDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim doctorCodeHidden As HtmlInputHidden = Me.__BuildControlhdnDoctorCode()
        parser.AddParsedSubObject(doctorCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                          " & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                " & vbCrLf & "     "))
        Dim patTypeDiv As HtmlGenericControl = Me.__BuildControlDivpatType()
        parser.AddParsedSubObject(patTypeDiv)
        ' 298 bytes of resource markup between the patient type div and the hospital div. The next
        ' slice starts at 15225 + 298 = 15523.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15225, 298, True))
        Dim hospitalClinicDiv As HtmlGenericControl = Me.__BuildControlDivHospitalClinic()
        parser.AddParsedSubObject(hospitalClinicDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
        Dim hospitalCodeHidden As HtmlInputHidden = Me.__BuildControlhdnHospitalCode()
        parser.AddParsedSubObject(hospitalCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(" " & vbCrLf & "                            </td>" & vbCrLf & "                           " & vbCrLf & "                            <td>" & vbCrLf & "                                " & vbCrLf & "                                "))
        Dim workListDiv As HtmlGenericControl = Me.__BuildControlDivworkList()
        parser.AddParsedSubObject(workListDiv)
        ' The slice starting at 15523 is 606 bytes long and ends at 16129, exactly where the slice
        ' after LBLtest begins.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15523, 606, True))
        Dim testLabel As Label = Me.__BuildControlLBLtest()
        parser.AddParsedSubObject(testLabel)
        ' The longest slice, 1562 bytes, sits between the test label and the first result input.
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(16129, 1562, True))
        Dim pusCellsText As HtmlInputText = Me.__BuildControltxtPusCells()
        parser.AddParsedSubObject(pusCellsText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 8%;text-align:left;"">" & vbCrLf & "                                    "))
        Dim rbcText As HtmlInputText = Me.__BuildControltxtRBC()
        parser.AddParsedSubObject(rbcText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                               <td style=""width: 8%;text-align:left;"">" & vbCrLf & "                                    "))
        Dim epithText As HtmlInputText = Me.__BuildControltxtEpith()
        parser.AddParsedSubObject(epithText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                 <td style=""width: 8%;text-align:left;"">" & vbCrLf & "                                    "))
        Dim crystalText As HtmlInputText = Me.__BuildControltxtCrystal()
        parser.AddParsedSubObject(crystalText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""width: 8%;text-align:left;"">" & vbCrLf & "                                    "))
        Dim castText As HtmlInputText = Me.__BuildControltxtCast()
        parser.AddParsedSubObject(castText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                              <td style=""width: 8%;text-align:left;"">" & vbCrLf & "                                    "))
        Dim parasiteText As HtmlInputText = Me.__BuildControltxtParasite()
        parser.AddParsedSubObject(parasiteText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(17691, 597, True))
        Dim remarksArea As HtmlTextArea = Me.__BuildControltxtRemarks()
        parser.AddParsedSubObject(remarksArea)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(18288, 988, True))
        Dim enteredByText As HtmlInputText = Me.__BuildControltxtEnteredBy()
        parser.AddParsedSubObject(enteredByText)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(19276, 784, True))
        Dim provisionalCheck As HtmlInputCheckBox = Me.__BuildControlchkProvisionalResult()
        parser.AddParsedSubObject(provisionalCheck)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    <label style=""font-weight: bold; cursor: pointer;"" for=""chkProvisionalResult"">" & vbCrLf & "                                        Provisional Result</label>" & vbCrLf & "                                    "))
        Dim hideResultCheck As HtmlInputCheckBox = Me.__BuildControlchkHideResult()
        parser.AddParsedSubObject(hideResultCheck)
        parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(20060, 591, True))
        Dim viewPreviousButton As HtmlInputButton = Me.__BuildControlbtnViewpreResult()
        parser.AddParsedSubObject(viewPreviousButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td >" & vbCrLf & "                    "))
        Dim saveButton As HtmlInputButton = Me.__BuildControlbtnSave()
        parser.AddParsedSubObject(saveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "                            "))
        Dim tempSaveButton As HtmlInputSubmit = Me.__BuildControlbtnTempSave()
        parser.AddParsedSubObject(tempSaveButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td >" & vbCrLf & "                "))
        Dim printButton As HtmlInputButton = Me.__BuildControlbtnPrint()
        parser.AddParsedSubObject(printButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                    <td >" & vbCrLf & "                     "))
        Dim closeButton As HtmlInputButton = Me.__BuildControlbtnclose()
        parser.AddParsedSubObject(closeButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim labTechNameHidden As HtmlInputHidden = Me.__BuildControlhdnLabTechName()
        parser.AddParsedSubObject(labTechNameHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim labTechCodeHidden As HtmlInputHidden = Me.__BuildControlhdnLabTechCode()
        parser.AddParsedSubObject(labTechCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim outletCodeHidden As HtmlInputHidden = Me.__BuildControlhdnOutletCode()
        parser.AddParsedSubObject(outletCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim requiredActionHidden As HtmlInputHidden = Me.__BuildControlhdnRequiredAction()
        parser.AddParsedSubObject(requiredActionHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim userCodeHidden As HtmlInputHidden = Me.__BuildControlhdnUserCode()
        parser.AddParsedSubObject(userCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim testGroupHidden As HtmlInputHidden = Me.__BuildControlhdnTestGroup()
        parser.AddParsedSubObject(testGroupHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim testCodeHidden As HtmlInputHidden = Me.__BuildControlhdnTestCode()
        parser.AddParsedSubObject(testCodeHidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        Dim existingSerialHidden As HtmlInputHidden = Me.__BuildControlhdnExistingSerial()
        parser.AddParsedSubObject(existingSerialHidden)
        ' Closes the last cell, the row, the table and three div levels. Their opening tags appear
        ' in none of this builder's inline literals, so they must come from the resource slices
        ' above.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                   " & vbCrLf & "                  " & vbCrLf & "                   " & vbCrLf & "                </tr>" & vbCrLf & "            </table>" & vbCrLf & vbCrLf & "</div>" & vbCrLf & vbCrLf & "                  " & vbCrLf & "                </div>" & vbCrLf & "            </div>" & vbCrLf & "        "))
    End Sub

    ''' <summary>
    ''' ControlID is resolved by ID from the UpdatePanel's naming container, so it must keep
    ''' matching btnTempSave's ID. ServerClick is the HtmlInputSubmit event that triggers the
    ''' asynchronous postback.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As AsyncPostBackTrigger
        Dim trigger As New AsyncPostBackTrigger()
        trigger.ControlID = "btnTempSave"
        trigger.EventName = "ServerClick"
        Return trigger
    End Function

    ''' <summary>
    ''' Adds the panel's one explicit trigger, the one for btnTempSave.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As UpdatePanelTriggerCollection)
        Dim trigger As AsyncPostBackTrigger = Me.__BuildControl__control13()
        __ctrl.Add(trigger)
    End Sub

    ''' <summary>
    ''' UpdateMode is left at its default of Always, so this panel's content is sent back on every
    ''' asynchronous postback on the page, not only on those from its trigger.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlupdMessage() As UpdatePanel
        Dim ctrl As New UpdatePanel()
        updMessage = ctrl
        ' Only stores the template. The UpdatePanel instantiates it itself later, so every field
        ' assigned in __BuildControl__control11 stays Nothing until then.
        ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
        ctrl.ID = "updMessage"
        Me.__BuildControl__control12(ctrl.Triggers)
        Return ctrl
    End Function

    ''' <summary>
    ''' Adds ScriptManager1, then divLoadMessage, then updMessage. The ScriptManager has to come
    ''' before the two controls that depend on it.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Function __BuildControlREurineMicroscopy() As HtmlForm
        Dim ctrl As New HtmlForm()
        REurineMicroscopy = ctrl
        ctrl.ID = "REurineMicroscopy"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Dim scriptManagerCtrl As ScriptManager = Me.__BuildControlScriptManager1()
        parser.AddParsedSubObject(scriptManagerCtrl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
        Dim loadProgress As UpdateProgress = Me.__BuildControldivLoadMessage()
        parser.AddParsedSubObject(loadProgress)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & vbCrLf & "    "))
        Dim messagePanel As UpdatePanel = Me.__BuildControlupdMessage()
        parser.AddParsedSubObject(messagePanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return ctrl
    End Function

    ''' <summary>
    ''' Calls InitializeCulture before building any control, so culture-dependent setup sees the
    ''' request's culture. It then adds the doctype and opening html, the head, the body with the
    ''' form, and the closing tags.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As labresult_resulturinemicroscopy_aspx)
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim pageHead As HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(pageHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        Dim pageForm As HtmlForm = Me.__BuildControlREurineMicroscopy()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    ''' <summary>
    ''' The order matters. The resource pointer has to be set before the tree is built, because the
    ''' builders read resource slices through it. Dependencies are attached after the tree exists.
    ''' ValidateInput turns on request validation, so markup-like form values throw
    ''' HttpRequestValidationException when they are read.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed value instead of computing one from the instance.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 2027926948
    End Function

    ''' <summary>
    ''' Passes the request straight to the base page, which runs the normal page life cycle,
    ''' FrameworkInitialize included.
    ''' </summary>
    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
