' Shows one inpatient's header details and drug schedules. On first load it checks the session,
' keeps the hospital's AutoDrugSchedule setting in a hidden field, fills the patient labels from
' the PT_NO query value and binds the schedule list for IPNO. FillPendingMedicineSchedule picks
' the rows by whichever filter option is checked, then fills each bound row's nested repeater with
' that schedule's pending doses. While rows bind, ItemDataBound colours rows that have nothing
' given or nothing pending. The load button runs the same binding again on postback, so the list
' follows the filter checked at that moment.
Imports System
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Cylaza.Mediware.CAS.Core
Imports Cylaza.Mediware.CAS.Domain

Partial Public Class EMR_DrugScheduleStatus
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Shared helper that checks the session and turns the stored sex code into display text.
    ''' </summary>
    Dim _genFun As New GenFunction

    ''' <summary>
    ''' Reads only the first row of the lookup. With a null table or no rows, every label keeps its
    ''' markup content. Each value is HTML-encoded before it goes into InnerHtml.
    ''' </summary>
    Sub FillPatientInfo(ByVal PtNo As String)
        Dim objPatBLL As New PatientBLL
        Dim DtPatient As DataTable = objPatBLL.GetPatientById(PtNo, "", "", "", "")
        If IsNothing(DtPatient) = False Then
            If DtPatient.Rows.Count > 0 Then
                divLbl_pId.InnerHtml = Server.HtmlEncode(PtNo)
                divLbl_pId_Secondary.InnerHtml = Server.HtmlEncode(PtNo)
                ' The name is built as title, dot, name; for example "Mr" and "Smith" give
                ' "Mr.Smith".
                divLbl_PatientName.InnerHtml = Server.HtmlEncode(DtPatient.Rows(0).Item("PTC_TITLE") & "." & DtPatient.Rows(0).Item("PTC_PTNAME"))
                divLbl_PatientName_secondary.InnerHtml = Server.HtmlEncode(DtPatient.Rows(0).Item("PTC_TITLE") & "." & DtPatient.Rows(0).Item("PTC_PTNAME"))
                If IsDBNull(DtPatient.Rows(0).Item("PTC_LOADD1")) = False Then
                    divLbl_Address.InnerHtml = divLbl_Address.InnerHtml + " " & Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_LOADD1")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_LOADD2")) = False Then
                    divLbl_Address.InnerHtml = divLbl_Address.InnerHtml + " " & Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_LOADD2")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_LOADD3")) = False Then
                    divLbl_Address.InnerHtml = divLbl_Address.InnerHtml + " " & Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_LOADD3")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_LOADD4")) = False Then
                    divLbl_Address.InnerHtml = divLbl_Address.InnerHtml + " " & Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_LOADD4")))
                End If
                ' Gender is written only when age is present, giving text such as "45/ " followed
                ' by the gender text.
                If IsDBNull(DtPatient.Rows(0).Item("PTAGE")) = False Then
                    divLbl_AgeGndr.InnerHtml = Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTAGE")))
                    divLbl_AgeGndr.InnerHtml = divLbl_AgeGndr.InnerHtml + "/ " + Server.HtmlEncode(_genFun.GetGender(DtPatient.Rows(0).Item("PTC_SEX").ToString))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTD_DOB")) = False Then
                    divLbl_DOB.InnerHtml = Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTD_DOB")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_EMAIL")) = False Then
                    divLbl_Email.InnerHtml = Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_EMAIL")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_MOBILE")) = False Then
                    divLbl_Mobile.InnerHtml = Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_MOBILE")))
                End If
                If IsDBNull(DtPatient.Rows(0).Item("PTC_NATIONALITY")) = False Then
                    divLbl_Nation.InnerHtml = Server.HtmlEncode(CStr(DtPatient.Rows(0).Item("PTC_NATIONALITY")))
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' The filters are: current means doses still to give with status N; stopped means status S;
    ''' completed means nothing left to give with status N. Each filtered set is sorted by PddDate,
    ''' newest first. With no option checked, every row binds in table order.
    ''' </summary>
    Sub FillPendingMedicineSchedule(ByVal IpNo As String)
        Dim DtPendMed As DataTable
        Dim drgBLL As New DoctorsDrugScheduleStatusBLL
        Dim Pdc_Slno As String
        Dim rptDrug As Repeater
        Dim DtPatDrg As DataTable
        Dim i As Integer
        DtPendMed = drgBLL.GetDrugScheduledStatusForPatient(IpNo, "Y")
        If optCurrent.Checked = True Then
            ' Select returns a DataRow array. The repeater binds to that array, not to the
            ' DataTable.
            rptrDrugScheduleList.DataSource = DtPendMed.Select("ToGiveCount>0 and DrgSchStat='N'", "PddDate desc")
            rptrDrugScheduleList.DataBind()
        ElseIf optStopped.Checked = True Then
            rptrDrugScheduleList.DataSource = DtPendMed.Select("DrgSchStat='S'", "PddDate desc")
            rptrDrugScheduleList.DataBind()
        ElseIf optCompleted.Checked = True Then
            rptrDrugScheduleList.DataSource = DtPendMed.Select("ToGiveCount=0 and DrgSchStat='N'", "PddDate desc")
            rptrDrugScheduleList.DataBind()
        Else
            rptrDrugScheduleList.DataSource = DtPendMed
            rptrDrugScheduleList.DataBind()
        End If
        ' This second pass needs the outer binding done first. It reads each item's hidden serial
        ' number and makes one lookup per row for the pending doses of that schedule. Every item
        ' template must contain both named controls.
        With rptrDrugScheduleList
            For i = 0 To .Items.Count - 1
                Pdc_Slno = CType(.Items(i).FindControl("hdnPatDrgSchMast_PdcSlno"), HtmlInputHidden).Value
                rptDrug = CType(.Items(i).FindControl("rptrPatDrgToGive"), Repeater)
                DtPatDrg = drgBLL.GetPendingDrugStatus(IpNo, Pdc_Slno)
                rptDrug.DataSource = DtPatDrg
                rptDrug.DataBind()
            Next
        End With
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        _genFun.CheckSession()
        If IsPostBack = False Then
            Dim hospSetDto As HospitalSettingsDto
            Dim objSetBLL As New SettingsBLL
            hospSetDto = objSetBLL.GetHospitalSettings()
            hdnAutoDrugSchedule.Value = hospSetDto.AutoDrugSchedule
            FillPatientInfo(Request("PT_NO"))
            ' HidePatInfo=Y hides the full details block and shows the compact name and ID block
            ' instead.
            If IsNothing(Request("HidePatInfo")) = False Then
                If Request("HidePatInfo") = "Y" Then
                    divPatInfo.Style.Add("display", "none")
                    divPatInfoNamePatId.Style.Add("display", "block")
                End If
            End If
            FillPendingMedicineSchedule(Request("IPNO"))
        End If
    End Sub
    ''' <summary>
    ''' Fires for each row during the DataBind in FillPendingMedicineSchedule. Header, footer and
    ''' separator items are skipped.
    ''' </summary>
    Protected Sub rptrDrugScheduleList_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles rptrDrugScheduleList.ItemDataBound
        Dim item As RepeaterItem = e.Item
        If (item.ItemType = ListItemType.Item Or item.ItemType = ListItemType.AlternatingItem) Then
            ' Val reads any leading number and gives 0 for blank or non-numeric text, so an empty
            ' given count marks the row as not given.
            Dim iGiven As Integer = CInt(Val(CType(item.FindControl("hdnGivenCount"), HtmlInputHidden).Value))

            Dim oTr As HtmlTableRow = CType(item.FindControl("trData"), HtmlTableRow)
            If Not IsNothing(oTr) Then
                If iGiven <= 0 Then
                    oTr.Style.Add(HtmlTextWriterStyle.BackgroundColor, "Wheat")
                    oTr.Attributes.Add("title", "Not Given schedule")

                End If

            End If
            'DrgSchCompleted
            If Val(CType(item.FindControl("hdnPending"), HtmlInputHidden).Value) = 0 And CType(item.FindControl("hdnCompleted"), HtmlInputHidden).Value = "N" Then
                ' This check runs after the not-given styling and replaces its colour and title. A
                ' row with 0 given and 0 pending therefore ends up green with "Completed
                ' schedule".
                If Not IsNothing(oTr) Then
                    oTr.Style.Add(HtmlTextWriterStyle.BackgroundColor, "#bfe495")
                    oTr.Style.Add(HtmlTextWriterStyle.Color, "gray")
                    oTr.Attributes.Add("title", "Completed schedule")

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebinds from the IPNO query value, applying the filter option checked on this postback.
    ''' </summary>
    Protected Sub btnLoadMed_ServerClick(sender As Object, e As EventArgs) Handles btnLoadMed.ServerClick
        FillPendingMedicineSchedule(Request("IPNO"))
    End Sub
End Class
