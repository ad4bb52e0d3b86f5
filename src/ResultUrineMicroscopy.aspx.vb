Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Web
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core

Partial Class LabResult_ResultUrineMicrology
    Inherits System.Web.UI.Page
    Dim objGenFun As New GenFunction
    ''' <summary>
    ''' Runs on every request, postbacks included, so the session check happens before any handler
    ''' below reads Session values; the body only runs on the first GET.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        objGenFun.CheckSession()
        If Not Page.IsPostBack Then
            Try
                objGenFun.CheckSession()
                Dim DtHeader As DataTable
                ' All four query keys must be non-empty. Otherwise the header block is skipped,
                ' but LoadExisingDetails and LoadRights still run, using whatever the hidden
                ' fields hold. Len returns 0 for a missing key, and And evaluates all four tests.
                If (Len(Request("bmcCnt")) > 0 And Len(Request("BmcSlno")) > 0 And Len(Request("Mainpro")) > 0 And Len(Request("Subpro")) > 0) Then
                    LBLtest.Text = ""
                    ' These hidden fields carry the bill, test and user identity across postbacks;
                    ' btnTempSave, validateEntries and LoadExisingDetails read them instead of the
                    ' query string.
                    hdnBillBookNo.Value = Request("BmcSlno").Trim
                    hdnBillNo.Value = Request("bmcCnt").Trim
                    hdnOutletCode.Value = Session("OutletCode")
                    hdnUserCode.Value = Session("UserCode")
                    hdnTestGroup.Value = Request("Mainpro").Trim
                    hdnTestCode.Value = Request("Subpro").Trim
                    ' The values are HTML-encoded because the label renders its text as markup.
                    ' Example: namemainproc "CBC" and TestName "Urine" give "Procedure Name : CBC
                    ' | Test Name : Urine"; with no TestName the label ends in "Test Name : ".
                    If Len(Request("namemainproc")) > 0 Then LBLtest.Text += "Procedure Name : " + HttpUtility.HtmlEncode(Request("namemainproc").Trim) + " | "
                    If Len(Request("TestName")) > 0 Then LBLtest.Text += "Test Name : " + HttpUtility.HtmlEncode(Request("TestName").Trim) Else LBLtest.Text += "Test Name : "

                    ' The header is looked up by bill book number alone, and only the first
                    ' returned row is used; an empty table leaves every header div at its markup
                    ' default.
                    DtHeader = New LabResultBLL().GetHeaderDetailsForResultScreen(hdnBillBookNo.Value.Trim)
                    If DtHeader.Rows.Count > 0 Then
                        ' Each header column is null-checked and falls back to an empty string, so
                        ' display divs and hidden fields never receive DBNull.
                        If Not IsDBNull(DtHeader.Rows(0).Item("BM_NO")) Then
                            DivBillNo.InnerText = DtHeader.Rows(0).Item("BM_NO").ToString.Trim
                        Else
                            DivBillNo.InnerText = ""
                        End If
                        If Not IsDBNull(DtHeader.Rows(0).Item("PatientNo")) Then
                            DivPtId.InnerText = DtHeader.Rows(0).Item("PatientNo").ToString.Trim
                            hdnPatientNo.Value = DivPtId.InnerText.Trim
                        Else
                            DivPtId.InnerText = ""
                            hdnPatientNo.Value = ""
                        End If
                        Dim PtName As String = ""
                        If Not IsDBNull(DtHeader.Rows(0).Item("PatientName")) Then

                            PtName = DtHeader.Rows(0).Item("PatientName").ToString.Trim
                            divLgnd.InnerHtml = Nothing
                            ' The VIP or VVIP legend is only evaluated when PatientName is not
                            ' null. The match is case-insensitive after trimming, and either value
                            ' pre-ticks the hide-result box.
                            If Len(Request("ptType").Trim) > 0 Then
                                If (Request("ptType").Trim.ToLower = "vip") Then
                                    divLgnd.InnerHtml = "<div  class='vipStyle Legend '>VIP</div>"
                                    chkHideResult.Checked = True
                                ElseIf (Request("ptType").Trim.ToLower = "vvip") Then
                                    divLgnd.InnerHtml = "<div  class='vvipStyle Legend '>VVIP</div>"
                                    chkHideResult.Checked = True
                                End If
                            End If
                        Else
                            PtName = ""
                        End If
                        If Not IsDBNull(DtHeader.Rows(0).Item("DoctorName")) Then
                            DivDoctor.InnerText = DtHeader.Rows(0).Item("DoctorName").ToString.Trim
                            ' DoctorCode is read whenever DoctorName is present; a null DoctorName
                            ' clears both the display and the hidden code.
                            hdnDoctorCode.Value = DtHeader.Rows(0).Item("DoctorCode").ToString.Trim
                        Else
                            DivDoctor.InnerText = ""
                            hdnDoctorCode.Value = ""
                        End If
                        ' Only "I" and "O" set a legend class and text; any other non-empty value
                        ' leaves DivpatType as rendered in markup.
                        If Not IsDBNull(DtHeader.Rows(0).Item("BMC_IPOP")) Then
                            If DtHeader.Rows(0).Item("BMC_IPOP").Trim.Length > 0 Then
                                Dim patTyp = DtHeader.Rows(0).Item("BMC_IPOP").Trim
                                If patTyp = "I" Then
                                    DivpatType.Attributes.Add("class", "IP Legend")
                                    DivpatType.InnerText = "IP"
                                ElseIf patTyp = "O" Then
                                    DivpatType.Attributes.Add("class", "OP Legend")
                                    DivpatType.InnerText = "OP"
                                End If
                            End If

                        End If

                        Dim Age As String = ""
                        Dim Sex As String
                        ' An unrecognised sex code falls into Case Else, so it displays "Other"
                        ' exactly as "O" does.
                        Select Case DtHeader.Rows(0).Item("PatientSexCode")
                            Case "M"
                                Sex = "Male"
                            Case "F"
                                Sex = "Female"
                            Case "T"
                                Sex = "Transgender"
                            Case "O"
                                Sex = "Other"
                            Case Else
                                Sex = "Other"
                        End Select
                        ' hdnSex stores the raw code, not the display word, and only when
                        ' PatientSexName is non-null.
                        If Not IsDBNull(DtHeader.Rows(0).Item("PatientSexName")) Then
                            hdnSex.Value = DtHeader.Rows(0).Item("PatientSexCode").ToString.Trim
                        Else

                            hdnSex.Value = ""
                        End If

                        ' Age is built only from the non-zero parts. Example: year 34, month 0,
                        ' day 5 gives "34Y 5D"; all zero or null gives "", so DivPtAge shows just
                        ' "Male/".
                        If Not IsDBNull(DtHeader.Rows(0).Item("PTN_YEARAGE")) Then
                            If DtHeader.Rows(0).Item("PTN_YEARAGE") > 0 Then
                                Age += DtHeader.Rows(0).Item("PTN_YEARAGE").ToString + "Y "
                            End If
                        End If
                        If Not IsDBNull(DtHeader.Rows(0).Item("PTN_MONTHAGE")) Then
                            If DtHeader.Rows(0).Item("PTN_MONTHAGE") > 0 Then
                                Age += DtHeader.Rows(0).Item("PTN_MONTHAGE").ToString + "M "
                            End If
                        End If
                        If Not IsDBNull(DtHeader.Rows(0).Item("PTN_DAYAGE")) Then
                            If DtHeader.Rows(0).Item("PTN_DAYAGE") > 0 Then
                                Age += DtHeader.Rows(0).Item("PTN_DAYAGE").ToString + "D"
                            End If
                        End If
                        ' The three hidden age fields copy the raw parts, zeros included, and are
                        ' set only when PatientAge is non-null.
                        If Not IsDBNull(DtHeader.Rows(0).Item("PatientAge")) Then
                            hdnYearAge.Value = DtHeader.Rows(0).Item("PTN_YEARAGE").ToString.Trim
                            hdnMothAge.Value = DtHeader.Rows(0).Item("PTN_MONTHAGE").ToString.Trim
                            hdnDayAge.Value = DtHeader.Rows(0).Item("PTN_DAYAGE").ToString.Trim
                        End If
                        DivPtName.InnerText = PtName
                        ' This combines sex and age. Example: Female, 2 years, 3 months, 0 days
                        ' renders "Female/2Y 3M " with a trailing space.
                        DivPtAge.InnerText = Sex + "/" + Age


                        If Not IsDBNull(DtHeader.Rows(0).Item("HospitalName")) Then
                            ' The replace is case-sensitive and only rewrites the exact substring
                            ' "Xmh " to "XMH " wherever it occurs in the name.
                            DivHospitalClinic.InnerText = DtHeader.Rows(0).Item("HospitalName").ToString.Trim.Replace("Xmh ", "XMH ")
                            hdnHospitalCode.Value = DtHeader.Rows(0).Item("HospitalCode").ToString.Trim

                        Else
                            DivHospitalClinic.InnerText = ""
                            hdnHospitalCode.Value = ""
                        End If

                    End If
                End If
                ' Order matters. LoadExisingDetails sets insert or update mode and the lab
                ' technician fields. LoadRights then caches the rights table in ViewState, which
                ' the permission checks below and btnTempSave on postback cast back without
                ' reloading it.
                LoadExisingDetails()
                LoadRights()
                Dim CheckChangePermission As Integer = 0
                ' DataTable.Select counts rights rows with this menu id; one or more means the
                ' user may change the technician, otherwise the technician textbox is disabled.
                CheckChangePermission = CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_LABTECH_CHANGE'").Count
                If CheckChangePermission > 0 Then
                    txtEnteredBy.Disabled = False
                Else
                    txtEnteredBy.Disabled = True
                End If
                CheckChangePermission = CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='PROVI_RESULTMARK_INENTRY'").Count
                If CheckChangePermission > 0 Then
                    chkProvisionalResult.Attributes.Remove("disabled")
                Else
                    ' The provisional checkbox is switched through the rendered disabled
                    ' attribute, not through the control's Enabled property.
                    chkProvisionalResult.Attributes.Add("disabled", "disabled")
                End If

            Catch ex As Exception
                ' A failure anywhere in the first load is only logged; the page still renders with
                ' whatever had been filled in before the exception.
                objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fetches the user's menu rights with the fixed "LR" and "S" arguments and keeps them in
    ''' ViewState("Rights"). It then reads the lab parameters for the session HoCode and LbCode and
    ''' uses them to show or hide the worklist and sample sections.
    ''' </summary>
    Private Sub LoadRights()
        Dim ObjMenu As New MenuBLL
        Dim dtRights As DataTable
        dtRights = ObjMenu.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "LR", "S", "")
        ' ViewState carries this table across postbacks; the save and print handlers depend on it
        ' having been stored during the first load or by ConfirmWhetherEligibleToViewPreview.
        ViewState("Rights") = dtRights
        'Load Paramters required
        Dim objLabResultBLL = New LabResultBLL
        Dim objLabParameterSettingDto As LABParameterSettingDTO
        objGenFun.CheckSession()
        objLabParameterSettingDto = objLabResultBLL.GetLabParameter(Session("HoCode"), Session("LbCode"))
        Dim WorkListRequired As Char = objLabParameterSettingDto.WorkListRequired
        ' The worklist section shows only for "Y", so any other value, empty included, hides it.
        If WorkListRequired = "Y" Then
            DivworkList.Visible = True
        Else
            DivworkList.Visible = False
        End If
        Dim SCRequired As Char = objLabParameterSettingDto.SCRequired
        ' The sample check runs the other way round: only "N" hides the section, and any other
        ' value shows it.
        If SCRequired = "N" Then
            DivSample.Visible = False
        Else
            DivSample.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Save flow: restore the technician if the user lacks the change right, validate, fill the DTO
    ''' from the form and hidden fields, choose a serial, save, then react to the returned status.
    ''' </summary>
    Protected Sub btnTempSave_Click(sender As Object, e As EventArgs) Handles btnTempSave.ServerClick
        Try
            ' Without ALLOW_LABTECH_CHANGE, the hidden technician code is reset to the value
            ' captured in ViewState at load, so a value changed on the client is not what gets
            ' saved.
            If CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_LABTECH_CHANGE'").Count = 0 Then hdnLabTechCode.Value = ViewState("LabTechCode")
            ' validateEntries returns True on failure and has already queued its own warning, so
            ' this handler just stops.
            Dim validationFailStatus As Boolean = validateEntries()
            If validationFailStatus = True Then
                Exit Sub
            End If
            'Pass the data
            Dim objUrineMicroscopyResultEntryDto = New UrineMicroscopyResultEntryDto()
            Dim objLabResultBLL As New LabResultBLL
            objUrineMicroscopyResultEntryDto.UMR_PusCells = txtPusCells.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_RBC = txtRBC.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Epith = txtEpith.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Crystal = txtCrystal.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Cast = txtCast.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Parasite = txtParasite.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Remarks = txtRemarks.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_EnteredBy = hdnLabTechCode.Value.Trim

            ' In update mode ("U") the serial loaded by LoadExisingDetails is reused; otherwise a
            ' new serial is fetched for the hospital and the current calendar year, passed as a
            ' string.
            If hdnRequiredAction.Value.Trim = "U" Then
                objUrineMicroscopyResultEntryDto.UMR_SerialNo = hdnExistingSerial.Value.Trim()
            Else
                objUrineMicroscopyResultEntryDto.UMR_SerialNo = objLabResultBLL.GetLastUrineMicroscopyResultSerial(hdnHospitalCode.Value.Trim, Year(Now.Date).ToString())
            End If
            ' An empty serial raises an exception; the catch below logs it and shows the generic
            ' save error, and nothing is saved.
            If Len(objUrineMicroscopyResultEntryDto.UMR_SerialNo) <= 0 Then
                Throw New Exception("Invalid Serial No.")
            End If
            objUrineMicroscopyResultEntryDto.UMR_OutLet = hdnOutletCode.Value.Trim
            ' The entry date is the web server's clock at save time, not a value from the form.
            objUrineMicroscopyResultEntryDto.UMR_EntryDate = DateTime.Now
            objUrineMicroscopyResultEntryDto.UMR_BillBookNo = hdnBillBookNo.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_User = Session("UserCode").ToString.Trim
            objUrineMicroscopyResultEntryDto.UMR_GroupOfTest = hdnTestGroup.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_Test = hdnTestCode.Value.Trim
            objUrineMicroscopyResultEntryDto.UMR_BillNo = hdnBillNo.Value.Trim
            If chkProvisionalResult.Checked = True Then
                objUrineMicroscopyResultEntryDto.UMR_ProvisionalResult = True
            Else
                objUrineMicroscopyResultEntryDto.UMR_ProvisionalResult = False
            End If
            If chkHideResult.Checked = True Then
                objUrineMicroscopyResultEntryDto.UMR_HideResult = True
            Else
                objUrineMicroscopyResultEntryDto.UMR_HideResult = False
            End If
            Dim objUrineMicroscopyResultEntryDtoReturn As UrineMicroscopyResultEntryDto

            objUrineMicroscopyResultEntryDtoReturn = objLabResultBLL.SaveUrineMicroscopyResult(objUrineMicroscopyResultEntryDto, hdnRequiredAction.Value.Trim)
            ' "T" means saved. LoadExisingDetails is called again so hdnRequiredAction becomes "U"
            ' and the serial is set, and a second click updates rather than inserts. "C" shows
            ' ReturnRemark in a blocked-by-verification warning; any other status is treated as a
            ' failure.
            If objUrineMicroscopyResultEntryDtoReturn.ReturnStatus = "T" Then
                RunScript("ShowSuccess();")
                LoadExisingDetails()
            ElseIf objUrineMicroscopyResultEntryDtoReturn.ReturnStatus = "C" Then
                ' The True argument wraps the warning in a document-ready handler before it is
                ' registered.
                RunScript("ShowError('Warning','Cannot save the result, " + objUrineMicroscopyResultEntryDtoReturn.ReturnRemark + " is already verified ');", True)
            Else
                Throw New Exception("Save Failed")
            End If

        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Something went wrong, unable to save result');")

        End Try
    End Sub
    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first problem, showing exactly one
    ''' warning. It returns True when invalid. Remarks are optional, and the existing serial is
    ''' required only in update mode.
    ''' </summary>
    Public Function validateEntries() As Boolean
        Try


            If (hdnOutletCode.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify outlet');")
                Return True
            End If
            If (hdnHospitalCode.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify hospital name');")
                Return True
            End If

            ' Field-level failures also move focus to the offending textbox; failures on hidden
            ' fields cannot focus anything, so they only warn.
            If (txtPusCells.Value.Trim = "") Then
                RunScript("ShowError('Warning','Pus cells cannot be blank');")
                txtPusCells.Focus()
                Return True
            End If
            If (txtRBC.Value.Trim = "") Then
                RunScript("ShowError('Warning','RBC cannot be blank');")
                txtRBC.Focus()
                Return True
            End If
            If (txtEpith.Value.Trim = "") Then
                RunScript("ShowError('Warning','Epith cannot be blank');")
                txtEpith.Focus()
                Return True
            End If
            If (txtCrystal.Value.Trim = "") Then
                RunScript("ShowError('Warning','Crystal cannot be blank');")
                txtCrystal.Focus()
                Return True
            End If
            If (txtCast.Value.Trim = "") Then
                RunScript("ShowError('Warning','Cast cannot be blank');")
                txtCast.Focus()
                Return True
            End If

            If (txtParasite.Value.Trim = "") Then
                RunScript("ShowError('Warning','Parasite cannot be blank');")
                txtParasite.Focus()
                Return True
            End If
            ' The visible technician name and its hidden code are checked separately; a typed name
            ' with no resolved code still fails below.
            If (txtEnteredBy.Value.Trim = "") Then
                RunScript("ShowError('Warning','Lab technician cannot be blank');")
                txtEnteredBy.Focus()
                Return True
            End If
            If (hdnLabTechCode.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify lab technician');")
                Return True
            End If



            If (hdnRequiredAction.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify required action');")
                Return True
            End If


            If (hdnBillBookNo.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify billing information - M');")
                Return True
            End If
            If (hdnBillNo.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify billing information - D');")
                Return True
            End If

            If (hdnUserCode.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify logged in user');")
                Return True
            End If
            If (hdnTestCode.Value.Trim = "") Then
                RunScript("ShowError('Warning','Unable to identify name of test');")
                Return True
            End If

            ' The serial is only demanded for updates ("U"); an insert gets its serial in
            ' btnTempSave.
            If (hdnExistingSerial.Value.Trim = "" And hdnRequiredAction.Value.Trim = "U") Then
                RunScript("ShowError('Warning','Unable to identify serial code');")
                Return True
            End If


            Return False
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Unable to validate entries');")
            ' Any exception during validation counts as invalid, so the save is blocked.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Registers a client script block. The key combines the current time to the second with a Rnd
    ''' value, so several calls within one request normally get distinct keys; ScriptManager does
    ''' not add a block whose type and key are already registered.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)
        If addScriptTag Then
            ' Wrapping the script in jQuery's ready handler delays it until the DOM exists, which
            ' is needed by scripts that touch #btnPrint.
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)
    End Sub
    ''' <summary>
    ''' Looks up any saved result by bill book number, bill number and test code to choose update or
    ''' insert mode. It then loads the provisional and hide flags plus the worklist and sample
    ''' numbers.
    ''' </summary>
    Public Sub LoadExisingDetails()
        Dim dt As DataTable
        dt = New LabResultBLL().GetExistingUrineMicroscopyResult(hdnBillBookNo.Value.Trim, hdnBillNo.Value.Trim, hdnTestCode.Value.Trim)
        If dt.Rows.Count > 0 Then
            ' A row exists, so the page switches to update mode, print is enabled, and the serial
            ' and stored field values are copied in.
            hdnRequiredAction.Value = "U"
            RunScript("$('#btnPrint').removeAttr('disabled');", True)
            hdnExistingSerial.Value = dt.Rows(0)("URC_SLNO")

            ' Only REMARKS is null-checked; the other result columns are assigned straight from
            ' the row.
            txtPusCells.Value = dt.Rows(0)("URC_PUS")
            txtRBC.Value = dt.Rows(0)("URC_RBC")
            txtEpith.Value = dt.Rows(0)("URC_EPITH")
            txtCrystal.Value = dt.Rows(0)("URC_CRYSTAL")
            txtCast.Value = dt.Rows(0)("URC_CAST")
            txtParasite.Value = dt.Rows(0)("URC_PARASITE")

            If Not IsDBNull(dt.Rows(0)("REMARKS")) Then
                txtRemarks.Value = dt.Rows(0)("REMARKS")
            Else
                txtRemarks.Value = ""
            End If
            txtEnteredBy.Value = dt.Rows(0)("LTC_DESC")
            hdnLabTechName.Value = dt.Rows(0)("LTC_DESC")
            ' URD_DONE supplies the technician code, while the display name comes from LTC_DESC.
            hdnLabTechCode.Value = dt.Rows(0)("URD_DONE")

        Else
            ' With no saved row the page is in insert mode: print is disabled and the user's
            ' default technician is prefilled. If none is found, the technician fields keep their
            ' current values.
            hdnRequiredAction.Value = "I"

            RunScript("$('#btnPrint').attr('disabled','disabled');", True)
            Dim dtLabTech As DataTable
            dtLabTech = New LabResultBLL().GetDefaultLabTechnician(hdnUserCode.Value)
            If dtLabTech.Rows.Count > 0 Then
                txtEnteredBy.Value = dtLabTech.Rows(0)("LTC_DESC")
                hdnLabTechName.Value = dtLabTech.Rows(0)("LTC_DESC")
                hdnLabTechCode.Value = dtLabTech.Rows(0)("LT_CODE")
            Else

            End If
        End If
        ' This snapshot is what btnTempSave restores when the user may not change the technician.
        ViewState("LabTechCode") = hdnLabTechCode.Value
        ' "P" ticks the provisional box and "Y" ticks the hide box. Otherwise a VIP or VVIP ptType
        ' still forces hide. Any hidden case re-runs the print-permission check, whose script is
        ' registered after the print toggle above and so runs after it.
        dt = New LabResultBLL().GetProvionalAndHideStatus(hdnBillBookNo.Value.Trim, hdnBillNo.Value.Trim, hdnTestCode.Value.Trim, hdnTestGroup.Value.Trim)
        If dt.Rows.Count > 0 Then
            If dt.Rows(0).Item("ProvisionalResult") = "P" Then
                chkProvisionalResult.Checked = True
            Else
                chkProvisionalResult.Checked = False
            End If
            If dt.Rows(0).Item("HideResult") = "Y" Then
                chkHideResult.Checked = True
                ConfirmWhetherEligibleToViewPreview()
            Else
                chkHideResult.Checked = False
                ' ptType is read from the query string again here, so on a postback the original
                ' URL's value still applies.
                If (Request("ptType").Trim.ToLower = "vip" Or Request("ptType").Trim.ToLower = "vvip") Then
                    chkHideResult.Checked = True
                    ConfirmWhetherEligibleToViewPreview()
                End If
            End If

            ' IIf evaluates both branches eagerly; reading a DBNull item does not throw, so the
            ' null check just chooses between the value and "".
            DivworkListNo.InnerText = IIf(Not IsDBNull(dt.Rows(0).Item("WorkNum")), dt.Rows(0).Item("WorkNum"), "")
            DivSampleNo.InnerText = IIf(Not IsDBNull(dt.Rows(0).Item("SampleNum")), dt.Rows(0).Item("SampleNum").ToString.Trim, "")
        End If
    End Sub


    ''' <summary>
    ''' Checks that results exist for this test and bill, filtering on report type "U". It builds a
    ''' print table from them, keeping hidden results only when the user has the right, stores it in
    ''' Session("PrintData") and opens the print preview.
    ''' </summary>
    Protected Sub btnPrint_ServerClick(sender As Object, e As EventArgs) Handles btnPrint.ServerClick
        Try

            Dim dtHideAndNonHide As New DataTable

            Dim objLabResultBLL = New LabResultBLL()
            Dim dtCheck As DataTable
            ' The filter is passed as SQL text, with single quotes doubled in the embedded test
            ' code and bmcCnt.
            dtCheck = objLabResultBLL.GetResultVerification("", System.Web.HttpContext.Current.Session("lbCode"), " and TESTRESULT.PDC_TESTREPTYPE in ('U') and testresult.TSC_PDCODESUB='" & hdnTestCode.Value.Trim.Replace("'", "''") & "'  and testresult.BMC_CNT='" & Replace(Request("bmcCnt"), "'", "''") & "'", System.Web.HttpContext.Current.Session("HoCode"), Request("BmcSlno"), "", False, False, False)
            If dtCheck.Rows.Count > 0 Then
                Dim CheckChangePermission As Integer = 0
                ' The hidden-result right is checked once, before the loop, against the rights
                ' cached in ViewState.
                CheckChangePermission = CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
                ' These are the same eight columns btnViewpreResult builds for
                ' Session("PrintData").
                dtHideAndNonHide.Columns.Add("BmcSlno")
                dtHideAndNonHide.Columns.Add("BmcCnt")
                dtHideAndNonHide.Columns.Add("BmNo")
                dtHideAndNonHide.Columns.Add("PdCode")
                dtHideAndNonHide.Columns.Add("PdSubCode")
                dtHideAndNonHide.Columns.Add("REPTYPE")
                dtHideAndNonHide.Columns.Add("PGCODE")
                dtHideAndNonHide.Columns.Add("SMC_SLNO")
                ' Rows whose tsc_printed is "B" are skipped, rows hidden with "Y" are kept only
                ' with the right, and all others are kept. Example: three rows (one "B", one
                ' hidden, one plain) for a user without the right leave one row.
                For Each dr As DataRow In dtCheck.Rows
                    Dim NewrowFinal As DataRow = dtHideAndNonHide.NewRow
                    If Not dr("tsc_printed") = "B" Then
                        If dr("tsc_resulthide") = "Y" Then

                            If CheckChangePermission > 0 Then

                                NewrowFinal("BmcSlno") = dr("BMC_SLNO")
                                NewrowFinal("BmcCnt") = dr("BMC_CNT")
                                NewrowFinal("BmNo") = dr("bm_no")

                                NewrowFinal("PdCode") = dr("PD_CODE")
                                NewrowFinal("PdSubCode") = dr("TSC_PDCODESUB")
                                NewrowFinal("REPTYPE") = dr("PDC_REPTYPE")
                                NewrowFinal("PGCODE") = dr("pg_code")
                                NewrowFinal("SMC_SLNO") = dr("SMC_SLNO")
                                dtHideAndNonHide.Rows.Add(NewrowFinal)

                            End If

                        Else
                            NewrowFinal("BmcSlno") = dr("BMC_SLNO")
                            NewrowFinal("BmcCnt") = dr("BMC_CNT")
                            NewrowFinal("BmNo") = dr("bm_no")
                            NewrowFinal("PdCode") = dr("PD_CODE")
                            NewrowFinal("PdSubCode") = dr("TSC_PDCODESUB")
                            NewrowFinal("REPTYPE") = dr("PDC_REPTYPE")
                            NewrowFinal("PGCODE") = dr("pg_code")
                            NewrowFinal("SMC_SLNO") = dr("SMC_SLNO")

                            dtHideAndNonHide.Rows.Add(NewrowFinal)
                        End If

                    End If
                Next
            Else
                ' With no qualifying results the handler warns and exits before
                ' Session("PrintData") is touched.
                objGenFun.RunScript(Me, "ShowError('Warning','Entry completed results no found ');", True)
                Exit Sub
            End If

            Dim addScript As String = "ResultPrintPreview.aspx?Page=ResultPrint"

            ' The session value is replaced even when the table is empty, but the preview only
            ' opens when at least one row remains.
            Session("PrintData") = dtHideAndNonHide
            If dtHideAndNonHide.Rows.Count > 0 Then
                objGenFun.RunScript(Me, "PrintPreview('" + addScript + "');", True)
            Else
                objGenFun.RunScript(Me, "ShowError('Warning','Sorry you have no permission to view hidden or blocked results ');", True)
            End If


        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            objGenFun.RunScript(Me, "ShowError('Warning','Something wrong happens');", True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reloads rights, which also re-applies the worklist and sample visibility. It then enables
    ''' print only if the user may view hidden results and a saved result exists.
    ''' </summary>
    Public Sub ConfirmWhetherEligibleToViewPreview()

        Try
            LoadRights()
            Dim CheckChangePermission As Integer = 0
            CheckChangePermission = CType(ViewState("Rights"), DataTable).Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
            If CheckChangePermission > 0 Then
                ' "I" means nothing is saved yet, so print stays disabled even for users with the
                ' right.
                If hdnRequiredAction.Value <> "I" Then
                    RunScript("$('#btnPrint').removeAttr('disabled');", True)
                Else
                    RunScript("$('#btnPrint').attr('disabled','disabled');", True)
                End If

            Else
                RunScript("$('#btnPrint').attr('disabled','disabled');", True)
            End If
        Catch ex As Exception
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            RunScript("ShowError('Warning','Unable to confirm rights');")
        End Try
    End Sub

    ''' <summary>
    ''' Bill-wide preview. Rights are fetched fresh rather than from ViewState, and every result for
    ''' the query string's bill book number is loaded. The same exclusion rules apply, except that
    ''' the hidden flag is read from tsc_resulthideParam and the report type from PDC_TESTREPTYPE.
    ''' </summary>
    Protected Sub btnViewpreResult_ServerClick(sender As Object, e As EventArgs) Handles btnViewpreResult.ServerClick
        Try
            Dim BmcSlno As String = Request("BmcSlno")
            Dim MenuRights As DataTable
            MenuRights = New MenuBLL().GetUserMenuData(System.Web.HttpContext.Current.Session("HoCode"), System.Web.HttpContext.Current.Session("UserCode"), System.Web.HttpContext.Current.Session("UserName"), "LR", "S", "")
            Dim CheckChangePermission As Integer = 0
            CheckChangePermission = MenuRights.Select("CMENU_UNIQUEID='ALLOW_TO_VIEW_HIDDEN_RESU'").Count
            Dim dt As New DataTable
            dt.Columns.Add("BmcSlno")
            dt.Columns.Add("BmcCnt")
            dt.Columns.Add("BmNo")
            dt.Columns.Add("PdCode")
            dt.Columns.Add("PdSubCode")
            dt.Columns.Add("REPTYPE")
            dt.Columns.Add("PGCODE")
            dt.Columns.Add("SMC_SLNO")

            Dim dtCheck As DataTable
            dtCheck = New LabResultBLL().GetSelectedResultForTempPrint(BmcSlno)

            ' value is untyped here, so each column access is late-bound.
            For Each value In dtCheck.Rows
                Dim NewrowFinal As DataRow = dt.NewRow
                If Not value("tsc_printed") = "B" Then
                    If value("tsc_resulthideParam") = "Y" Then
                        If CheckChangePermission > 0 Then
                            NewrowFinal("BmcSlno") = value("BMC_SLNO")
                            NewrowFinal("BmcCnt") = value("BMC_CNT")
                            NewrowFinal("BmNo") = value("BM_NO")
                            NewrowFinal("PdCode") = value("pd_code")
                            NewrowFinal("PdSubCode") = value("TSC_PDCODESUB")
                            NewrowFinal("REPTYPE") = value("PDC_TESTREPTYPE")
                            NewrowFinal("PGCODE") = value("PG_CODE")
                            NewrowFinal("SMC_SLNO") = value("SMC_SLNO")
                            dt.Rows.Add(NewrowFinal)
                        End If

                    Else
                        NewrowFinal("BmcSlno") = value("BMC_SLNO")
                        NewrowFinal("BmcCnt") = value("BMC_CNT")
                        NewrowFinal("BmNo") = value("BM_NO")
                        NewrowFinal("PdCode") = value("pd_code")
                        NewrowFinal("PdSubCode") = value("TSC_PDCODESUB")
                        NewrowFinal("REPTYPE") = value("PDC_TESTREPTYPE")
                        NewrowFinal("PGCODE") = value("PG_CODE")
                        NewrowFinal("SMC_SLNO") = value("SMC_SLNO")
                        dt.Rows.Add(NewrowFinal)
                    End If
                End If
            Next

            If dt.Rows.Count > 0 Then
                Dim addScript As String = "", PrintMode As String = ""
                PrintMode = "P"
                addScript = "ResultPrintPreview.aspx?Page=ResultPreview"
                ' Example result: "ResultPrintPreview.aspx?Page=ResultPreview&PrintStat=N&Mode=P".
                addScript = addScript + "&PrintStat=N&Mode=" + PrintMode
                Session("PrintData") = dt
                objGenFun.RunScript(Me, "PrintPreview('" + addScript + "');", False)
            Else
                objGenFun.RunScript(Me, "ShowError('Warning','No result found ');", False)
                Exit Sub
            End If

        Catch ex As Exception
            ' The user is warned before the exception is logged; nothing is written to
            ' Session("PrintData") when this path is taken.
            objGenFun.RunScript(Me, "ShowError('Warning','Failed to load previous result ');", False)
            objGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " & ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub


End Class
