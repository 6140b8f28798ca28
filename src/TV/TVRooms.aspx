<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="TVRooms.aspx.vb" Inherits="DisplaySystem_TVRooms" %>

<!DOCTYPE html>

<html xmlns="http://www.w3.org/1999/xhtml">
<head runat="server">
    <title>TV Rooms</title>
    <link href="../TV/css/style.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRStyle.css" rel="stylesheet" type="text/css" />
    <link href="../css/EMRPatientRecord.css" rel="stylesheet" type="text/css" />
    <link rel="shortcut icon" href="Img/favicon.ico" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet"
        type="text/css" />
    <link href="../css/NSStyle.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/jquery-DT-pagination.css" rel="stylesheet" type="text/css" />
    <link href="../CSS/Store.css" rel="stylesheet" type="text/css" />
    <script src="../jqueryui/jquery/jquery.min.js" type="text/javascript"></script>
    <script src="../jqueryui/jquery-ui/jquery-ui.min.js" type="text/javascript"></script>
    <script src="../jqueryui/jquery-datatables/jquery.dataTables.min.js" type="text/javascript"></script>
    <script src="TVRooms.js" type="text/javascript"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:ScriptManager ID="ScriptManager1" runat="server">
        </asp:ScriptManager>
        <div id="divErrorMessage" style="display: none;">
        </div>
        <div id="SummaryInfo" class="LGBorder" style="padding:0px;margin-top:2px;">
            <asp:UpdateProgress ID="divLoadMessage" runat="server">
                <ProgressTemplate>
                    <div class="divNormalMessage" style="top: 40px;">
                        Processing.. Please Wait...
                    </div>
                </ProgressTemplate>
            </asp:UpdateProgress>
            <asp:UpdatePanel ID="UpdatePanel1" runat="server">
                <ContentTemplate>
                    <input type="hidden" id="hdnTrnSlNo" runat="server" />
                    <input id="hdnHoCode" type="hidden" runat="server" />
                    <input type="button" id="btnDelete" style="display: none;" runat="server" />
                    <div id="divBackground" runat="server" visible="false" class=" BackGroundDiv">
                    </div>
                    <div id="DivViewRooms" class="ContentDiv" runat="server" style="width:100%;box-sizing:border-box;"
                        visible="false">
                        <div class="MaindivDisplay" style="overflow:hidden;height:100%;">
                            <asp:Repeater ID="RptView" runat="server">
                                <HeaderTemplate>
                                    <table>
                                    <tbody>
                                </HeaderTemplate>
                                <ItemTemplate>
                                    <tr bgcolor="#f0efef" id="lstrow">
                                        <td style="width: 4%;">
                                            <input type="hidden" id="slnohidden" runat="server" value='<%#Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture) %>' />
                                            <%#Convert.ToString(Container.ItemIndex + 1, System.Globalization.CultureInfo.CurrentCulture) %>
                                        </td>
                                        <td style="width: 10%;" title="<%#Convert.ToString(Container.DataItem("MHC_DESC"), System.Globalization.CultureInfo.CurrentCulture)%>">
                                            <%#Convert.ToString(Container.DataItem("MH_CODE"), System.Globalization.CultureInfo.CurrentCulture)%>
                                            <input type="hidden" id="hdnMhCode" runat="server" value='<%#Convert.ToString(Container.DataItem("MH_CODE"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                        </td>
                                        <td style="width: 15%;">
                                            <%#Convert.ToString(Container.DataItem("Type"), System.Globalization.CultureInfo.CurrentCulture)%>
                                        </td>
                                        <td style="width: 25%;max-width: 100px;text-overflow: ellipsis;overflow: hidden;" title="<%#Convert.ToString(Container.DataItem("TRC_DISPLAYNAME"), System.Globalization.CultureInfo.CurrentCulture)%>  ">
                                            <%#Convert.ToString(Container.DataItem("TRC_DISPLAYNAME"), System.Globalization.CultureInfo.CurrentCulture)%>
                                        </td>
                                        <td style="width:30%;max-width: 100px;text-overflow: ellipsis;overflow: hidden;" title=" <%#Convert.ToString(Container.DataItem("TRC_DESC"), System.Globalization.CultureInfo.CurrentCulture)%>">
                                            <%#Convert.ToString(Container.DataItem("TRC_DESC"), System.Globalization.CultureInfo.CurrentCulture)%>
                                        </td>
                                        <td style="width: 10%;">
                                            <%#Convert.ToString(IIf(Container.DataItem("TRC_STATUS") = "Y", "Yes", "No"), System.Globalization.CultureInfo.CurrentCulture)%>
                                        </td>
                                        <td class='' style="width: 3%; text-align: center;">
                                            <asp:ImageButton ID="btnedit" runat="server" ImageUrl="../Img/edit.png" Style="padding: 1px; margin-top: 1px;"
                                                CommandName="Edit" CssClass="NewButton" ToolTip="Edit" CommandArgument='<%#Convert.ToString(Container.DataItem("TRN_SLNO"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                        </td>
                                        <td class='' style="width: 3%; text-align: center;">
                                            <asp:ImageButton ID="btnDelete" runat="server" ImageUrl="../Img/Clear.png" Style="padding: 1px; margin-top: 1px;"
                                                CommandName="Delete" CssClass="NewButton" ToolTip="Delete" CommandArgument='<%#Convert.ToString(Container.DataItem("TRN_SLNO"), System.Globalization.CultureInfo.CurrentCulture)%>' />
                                        </td>
                                    </tr>
                                </ItemTemplate>
                                <FooterTemplate>
                                    </tbody>
                                    </table>
                                </FooterTemplate>
                            </asp:Repeater>
                        </div>
                    </div>
                    <div id="DivNoContent" class="cssNoContent" runat="server" style="margin-top: 242px; display: block">
                        No Data Found
                    </div>
                    <div id="divRoomsEntry" runat="server" visible="false" class="LGBorder MsgEntryDiv">
                        <table style="width: 100%">
                            <tr>
                                <td style="text-align: right; width: 15%;">
                                    Clinic:
                                </td>
                                <td style="width: 85%;">
                                    <asp:DropDownList ID="ddlClinic" runat="server" AutoPostBack="True" disabled="true"
                                        CssClass="Mandatory" Style="width: 90%;" TabIndex="1">
                                    </asp:DropDownList>
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: right; width: 20%">
                                    Room Type:
                                </td>
                                <td>
                                    <select id="CMBSelType" style="width:90%;" tabindex="2" runat="server">
                                        <option value="DRC">Dr Consulting</option>
                                        <option value="RDR">Radiology Room</option>
                                        <option value="PDR">Pharmacy Dispensing</option>
                                        <option value="PBR">Pharmacy Billing</option>
                                        <option value="LRD">Lab Result Delivery</option>
                                        <option value="OPR">OP Reception</option>
                                    </select>
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: right; width: 20%">
                                    Display Name:<span style="color: Red;">*</span>
                                </td>
                                <td>
                                    <input type="text" class="Mandatory" id="txtDisplayName" autocomplete="off"
                                        runat="server" style="width: 90%;" maxlength="30" tabindex="3" />
                                </td>
                                <td>
                                    <input type="checkbox" id="chkRoomActive" runat="server" />
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: right; width: 20%; vertical-align: text-top;">
                                    Room Desc:
                                </td>
                                <td colspan="2">
                                    <textarea style="width: 88%;" id="txtRoomDesc" runat="server" maxlength="250" tabindex="5"></textarea>
                                </td>
                            </tr>
                        </table>
                        <div style="text-align: center;">
                            <div style="float: right; margin-right: 15px;">
                                <asp:Button ID="btnClose" runat="server" CssClass="NewButton" AccessKey="o" Text="Close [Alt+O]"
                                    ToolTip="Close [Alt+O]" Style="margin-top: 4px; float:right;" TabIndex="7">
                                </asp:Button>
                                <asp:Button ID="btSave" runat="server" CssClass="NewButton" Text="Save [Alt+S]" AccessKey="s"
                                    ToolTip="Save [Alt+S]" Style=" margin-top: 4px; float:right; left: -1%; display:none;"
                                    TabIndex="6"></asp:Button>
                                <asp:Button ID="BtnSaveNew" runat="server" CssClass="NewButton" Text="Save [Alt+S]" AccessKey="s"
                                    ToolTip="Save [Alt+S]" Style=" margin-top: 4px; float:right; left: -1%;" TabIndex="4">
                                </asp:Button>
                            </div>
                        </div>
                        <div style="float: right;">
                        </div>
                    </div>
                    <div id="divcancel" style="display: none; font-size: 14px;">
                        Are you sure you want to delete this message?
                    </div>
                    <div id="FooterTools" runat="server">
                        <div id="updFooterTools">
                            <div id="divAddRoom" runat="server" title="Add Room" class="TVButton NewButton FooterButton" style="float: right; right: 0%;">
                                <asp:ImageButton ID="btnAddRooms" runat="server" Style="vertical-align: middle; width: 16px; border: none; "
                                    ImageUrl="img/add.png" AccessKey="N" ToolTip="New Room [Alt+N]"
                                    autofocus="" TabIndex="5"></asp:ImageButton>
                            </div>
                        </div>
                    </div>
                    <div class="Clear">
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
        </div>
    </form>
</body>
</html>
