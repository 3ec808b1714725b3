<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="DrugScheduleStatus.aspx.vb" Inherits="EMR_DrugScheduleStatus" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">
<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title></title>

    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <link type="text/css" rel="stylesheet" href="../css/EMRStyle.css" />

    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
    <link href="../CSS/jquery.datetimepicker.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />

    <%: Request("From") %>
    <%: Request("From") %>
    <%: Request("From") %>
</head>
<body>
    <form id="form1" runat="server">
    <div>
<asp:ScriptManager ID="ScriptManager1" runat="server" />
   <input type="hidden" id="hdnAutoDrugSchedule" runat ="server" />
        <asp:UpdatePanel runat="server" ID="UpdatePanel1">
            <ContentTemplate>

                <div id="divPatInfo" runat ="server" class=" LGBorder DivPageSubContent" style="width: 98%; height: 110px;
                    padding: 10px">
                    <div>
                        <div id="divLbl_pId" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            DOB
                        </div>
                        <div id="divLbl_DOB" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            Mobile
                        </div>
                        <div id="divLbl_Mobile" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            Email
                        </div>
                        <div id="divLbl_Email" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div id="divLbl_PatientName" runat ="server" class="bedshift_popup_txt2">
                            &nbsp; <span></span>
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            Age/Gender
                        </div>
                        <div id="divLbl_AgeGndr" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            Address
                        </div>
                        <div id="divLbl_Address" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                        <div class="bedshift_popup_txt1">
                            Nationality</div>
                        <div id="divLbl_Nation" runat ="server" class="bedshift_popup_txt2">
                        </div>
                        <div class="Clear">
                        </div>
                    </div>
                </div>
                <div class="Clear">
                </div>
                <div id="divPatInfoNamePatId" runat ="server" class=" LGBorder DivPageSubContent" style="width: 98%; height: 40px;
                    padding: 10px; display: none">
                    <div>
                        <div id="divLbl_pId_Secondary" runat ="server" class="bedshift_popup_txt2">
                        </div>

                        <div id="divLbl_PatientName_secondary" runat ="server" class="bedshift_popup_txt2">
                            &nbsp; <span></span>
                        </div>
                        <div class="Clear">
                        </div>
                    </div>
                </div>
                <div style="Display:none">                    
                        <input id="optCurrent" type="radio" name="optCurrent" checked="true"             


                                                  runat ="server" /> <label for="optCurrent" style="cursor:pointer;">Current Medication</label>
                                         <input id="optStopped" type="radio" name="optCurrent"              runat ="server" /> <label for="optStopped" style="cursor:pointer;">Stopped Medication</label>
                                        <input id="optCompleted" type="radio" name="optCurrent"              runat ="server" /> <label for="optCompleted" style="cursor:pointer;">Completed Medication</label>
                                        <input id="optAll" type="radio" name="optCurrent"              runat ="server" />
                    <label for="optAll" style="cursor:pointer;">All</label>
                                   
               </div>

                <asp:Repeater ID="rptrDrugScheduleList" runat="server">
                    <HeaderTemplate>
                        <table width="100%" cellpadding="0" cellspacing="0" id="tblPatDrgToGiveList" border="0">
                            <thead>
                                <tr style="height: 30px;">
                                    <th>#
                                    </th>
                                    <th>Date
                                    </th>
                                    <th>Time
                                    </th>
                                    <th>Med Name
                                    </th>
                                    <th>Prescribed By
                                    </th>
                                    <th>Strength
                                    </th>
                                    <th>Frequency
                                    </th>
                                    <th>Dosage
                                    </th>
                                    <th>Duration
                                    </th>
                                    <th>Total Given
                                    </th>
                                    <th style='display: none;'>Given
                                    </th>
                                    <th style='display: none;'>Rejected
                                    </th>
                                    <th style='display: none;'>Omitted
                                    </th>
                                    <th style='display: none;'>Authorized
                                    </th>
                                    <th style='display: none;'></th>
                                </tr>
                            </thead>
                            <tbody>
                    </HeaderTemplate>
                    <ItemTemplate>
                            
                                <tr id="trData" runat ="server" class="MedRow" >
                                    <td style="text-align:center;width:2%" >
                                        <%#Container.ItemIndex+1 %>
                                        <input type ="hidden" id="hdnPatDrgSchMast_PdcSlno" runat ="server" 
                                            value='<%#Container.DataItem("PdcSlno")%>' />
                                        <input type ="hidden" id="hdnGivenCount" runat ="server" value='<%#Container.DataItem("GivenCount")%>'  />
                                        <input type ="hidden" id="hdnPending" runat ="server" value='<%#Container.DataItem("ToGiveCount")%>'  />
                                         <input type ="hidden" id="hdnCompleted" runat ="server" value='<%#Container.DataItem("DrgSchStat")%>'  />
                                    </td>
                                    <td style="width:8%" >
                                        <div class="lblToGivDate" >      
                                            <%#CDate(Container.DataItem("PddDate")).ToString("dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)%></div>
                                    </td>
                                    <td style="width:8%">
                                        <div class="lblToGivDate" >      
                                            <%#Container.DataItem("StoppedDate")%><%#IIf(Container.DataItem("ToGiveCount") = 0 And Container.DataItem("DrgSchStat").ToString() = "N", Container.DataItem("CompletedDate"), "")%>
                                            <img id="imgstatus" alt="" src="../img/Stop_Hand_Octagon.png" title="Discontinued by: <%#Container.DataItem("USERNAME").ToString()%> ,Reason : <%#Container.DataItem("PDC_DISCONTREASON").ToString()%> "  <%#IIf(Container.DataItem("DrgSchStat").ToString() = "S", "style='display:inline-block;'", "style='display:none;'")%> />
                                            </div>
                                    </td>
                                    <td style="width:15%;word-wrap: break-word;word-break: break-all;white-space: normal;" >
                                        <div style="word-wrap: break-word;word-break: break-all;white-space: normal;">
                                            <%#Container.DataItem("ItmDesc")%></div>
                                    </td>
                                    <td style="width:12%;word-wrap: break-word;word-break: break-all;white-space: normal;" >
                                        <div >
                                            Dr.
                                            <%#Container.DataItem("DocName")%></div>
                                    </td>
                                    <td style="width:5%">
                                        <div>
                                            <%#Container.DataItem("PDC_STRENGTH")%></div>
                                    </td>
                                    <td style="width:10%">
                                        <div>
                                            <%#Container.DataItem("FreqDesc")%></div>
                                    </td>
                                    <td style="text-align: center;width:6%">
                                        <div >
                                            <%#Container.DataItem("DosageQty")%></div>
                                    </td>
                                    <td style="text-align: left;width:6%">
                                        <div >
                                            <%#Container.DataItem("UNC_ALIAS")%></div>
                                    </td>
                                    <td style="text-align: right;width:4% " class="clsContinuePresc" >
                                        <div >
                                            <%#Container.DataItem("DaysToGive")%></div>
                                    </td>
                                    <td style="text-align: right;width:5% " class="clsContinuePresc" >
                                        <div style='margin-right:5px;' >
                                            <%#Container.DataItem("TotQty")%></div>
                                    </td>
                                    <td style="text-align: right;width:5%" >
                                        <div style='margin-right:5px;'>
                                            <%#Container.DataItem("GivenCount")%></div>
                                    </td>
                                    <td style="text-align: right;width:5%" >
                                        <div style='margin-right:5px;' >
                                            <%#Container.DataItem("RejectedCount")%></div>
                                    </td>
                                    <td style="text-align: right;width:5% " >
                                        <div style='margin-right:5px;'>
                                            <%#Container.DataItem("OmitCount")%></div>
                                    </td>
                                    <td style="text-align: right;width:5% " class="clsContinuePresc" >
                                        <div style='margin-right:5px;'>
                                            <%#Container.DataItem("ToGiveCount")%></div>
                                    </td>
                                    <td  style="width:2% "><img src="../img/view.png" alt="" title="View Details"/>
                                    </td>
                                </tr>

                                <asp:Repeater ID="rptrPatDrgToGive" runat="server">
                                    <HeaderTemplate>
                                        <tr><td colspan="16"><table>
                                    </HeaderTemplate>
                                    <ItemTemplate>
                                                    <tr 
                                                        <%#If(Container.DataItem("DrgGivn") = "N" And Container.DataItem("Omitted") = "Y", "class=OmittedRowClass", Nothing)%>
                                                        <%#If(Container.DataItem("DrgGivn") = "N" And Container.DataItem("Omitted") = "N", "class=PendingRowClass", Nothing)%>
                                                        <%#If(Container.DataItem("DrgGivn") = "Y", "class=GivenRowClass", Nothing)%>
                                                        <%#If(Container.DataItem("DrgGivn") = "R", "class=RejectedRowClass", Nothing)%>>
                                                        <td id="indxCell" style="width: 5%">
                                                            <%#Container.ItemIndex+1 %>
                                                        </td>
                                                        <td style="width: 80%">
                                                            <%#CDate(Container.DataItem("GivOnDate")).ToString("dd/MM/yyyy hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)%>
                                                        </td>
                                                        <td style="width: 15%">
                                                          <%#If(Container.DataItem("DrgGivn") = "N" And Container.DataItem("Omitted") = "N", "Pending", "")%>
                                                          <%#If(Container.DataItem("DrgGivn") = "N" And Container.DataItem("Omitted") = "Y", "Omitted", "")%>
                                                          <%#If(Container.DataItem("DrgGivn") = "Y", "Given", "")%>
                                                          <%#If(Container.DataItem("DrgGivn") = "R", "Rejected", "")%>
                                                        </td>
                                                    </tr>
                                                </ItemTemplate>
                                    <FooterTemplate>
                                                    </table></td></tr>
                                                </FooterTemplate>
                                </asp:Repeater>

                    </ItemTemplate>
                    <FooterTemplate>
                            </tbody>
                                </table>
                            </FooterTemplate>
                </asp:Repeater>
                <div style="text-align: right; width: 970px;">
                    <table id="tblButtons" cellpadding="0px;" cellspacing="0px;" border="0px;" style="float: right;">
                        <tr>
                            <td style="padding-right: 0px;padding-top:10px;">
                                <button ID="btnClose" type="button" onclick="window.close()" class="NewButton" style="width:100px;" accesskey="o" runat="server">
                        Close [Alt+O]</button>
                        <input type="button" id="btnLoadMed" runat ="server"  style="display:none;" />
                </div>
            </ContentTemplate>
        </asp:UpdatePanel>
    </div>
    </form>
</body>
</html>
