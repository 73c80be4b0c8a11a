<%@ Page Language="VB" AutoEventWireup="false" CodeFile="DiscountVoucher.aspx.vb" Inherits="IP_DiscountVoucher" %>

<!DOCTYPE html PUBLIC "-//W3C//DTD XHTML 1.0 Transitional//EN" "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd">

<html xmlns="http://www.w3.org/1999/xhtml">
<head id="Head1" runat="server">
   <meta name="viewport" content="width=device-width, initial-scale=1.0, maximum-scale=1.0, user-scalable=0">
    <title>Discount Voucher</title>
    <link rel="stylesheet" href="../css/EMRStyle.css" type="text/css" />
    <link rel="stylesheet" href="../css/EMRPatientRecord.css" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" rel="stylesheet" type="text/css" />
     

    <script type="text/javascript" language="Javascript">

        function checksave() {
            
            var result = true;
            var billtxtBTNclientId = document.getElementById("<%=billtxtBTN.ClientID %>");
            var message = null;

            if (document.getElementById("<%=txtconcession.ClientID %>").value <= 0 ) {
                message = "Concession Amount Should Be Greater Than 0"
                result = false;
                document.getElementById("<%=txtconcession.ClientID %>").focus();
                document.getElementById("<%=txtconcession.ClientID %>").select();
            }

            if (document.getElementById("<%=cmbconauth.ClientID %>").value == "" || document.getElementById("<%=cmbconauth.ClientID %>").value == "0") {
                message = "Enter Concession Authorised By"
                result = false;
                document.getElementById("<%=cmbconauth.ClientID %>").focus();
            }
            if (document.getElementById("<%=cmbconcategory.ClientID %>").value == "" || document.getElementById("<%=cmbconcategory.ClientID %>").value == "0") {
                message = "Enter Concession Category"
                result = false;
                document.getElementById("<%=cmbconcategory.ClientID %>").focus();
            }
           
            if (result == false && message != null) {
                alert(message);

            }
            billtxtBTNclientId.click();
            return result;
        }
        function btnsave() {

            if (checksave() == false) {
                event.returnValue = false;
                return
            }
            event.returnValue = false;
            return

        }
        function btndelete() {

            if (confirm("Do you want Delete ?") == true)
                event.returnValue = true;
            else
                event.returnValue = false;

        }

        function pagevalidate() {
            if (document.getElementById("<%=hdndmcslno.ClientID %>").value != "") {
                var btnClientId = document.getElementById("<%= btnsave.ClientID%>")
            }
        }
        function billpopup() {
           document.getElementById("<%=billtxtBTN.ClientID %>").click()
         
        }
        function closeform() {

            var popform = document.getElementById("<%=hdndmcslno.ClientID %>").value
            if (popform != "") {
                event.stopImmediatePropagation();
               
            }
        }
          
    </script>

    <script language="javascript" type="text/javascript">
        function NumbersOnly(evt) {
            var charCode = (evt.which) ? evt.which : evt.keyCode;
            if ((charCode != 46 || $(this).val().indexOf('.') != -1) && (charCode < 48 || charCode > 57))
                return false;
            return true;
        } 
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:scriptmanager ID="ScriptManager1" runat="server"></asp:scriptmanager>
       <input type="hidden" id="hidDecimalCount" runat="server" />
         <div id="content" style="position: absolute; width: 100%; height: 82%; left: 5px; top: 80px;" >
             <div class="MainTitle" style="height: 8%">
                     <table>
                             <tr >
                                <td style="width:59%;text-align:left">
                                    <asp:TextBox ID="txtreceipt" runat="server" ReadOnly="True" ></asp:TextBox>
                                </td>
                                <td style="width: 41%; text-align: center">
                                    <label id="cancelLBL" runat="server" style="display: none; color: Red">Cancelled!</label>
                                                <asp:TextBox ID="txtdate" runat="server" ReadOnly="True"></asp:TextBox>

                                </td>

                            </tr>
                        </table>

                    </div>

                </div>

                <asp:UpdatePanel ID="update1" runat="server" style="width: 100%; height: 86%; box-sizing: border-box;">
            <ContentTemplate>
                 <div class="TabLayout" style="height: 92%; border: 30;">                
                    <div id="Div4" style="width:100%;float: left; height:100%;box-sizing: border-box; position:relative; left:10px; top:0px">
                        <table style="width:100%"> <tr>
                                    <td>                                 
                                    OPVOUCHER ID
                                        </td>
                                        <td>
                                            <input type="text" id="txtdates" runat="server" 
                 onfocus="javascript:NewCal('txtdates','ddmmyyyy')" />
                                            
                                        </td>
                                        <td style="text-align: left;">Patient ID
                                             <input id="hdnipno" runat="server" type="hidden" />
                                            <input id="hdndmcslno" runat="server" type="hidden" />
                                              <input id="hdnircslno" runat="server" type="hidden" />
                                                <input id="hdnirno" runat="server" type="hidden" />
                                            <input type="hidden" id="hdnirccancel" runat="server" value="" />
                                            <input type="hidden" id="hdnreason" runat="server" />
                                        </td>
                                        <td>
                                            <asp:TextBox ID="txtpatno" runat="server" Width="250px" 
                                                Height="20px" ReadOnly="True"></asp:TextBox>
                                        </td>
                                        <td >
                                            <asp:dropdownlist id="dptlist" runat="server" 
                                                class="chooseCombo" Width="260px" Height="30px">
                                              <asp:ListItem Text="Cash" Value="C"></asp:ListItem>
                                                    <asp:ListItem Text="Credit" Value="R"></asp:ListItem>
                                                 </asp:dropdownlist>
                                        </td>
                                        <td>
                                            Name
                                        </td>
                                        <td>
                                            <asp:TextBox ID="txtsur" runat="server" Width="40px" 
                                                ReadOnly="True" Height="20px"></asp:TextBox>
                                            <asp:TextBox ID="txtname" runat="server" Width="200px" 
                                                ReadOnly="True" Height="20px"></asp:TextBox>
                                        </td>
                                        <td style="text-align: left;">
                                            Bill no
                                        </td>
                                        <td >
                                            <input id="txtbill" runat="server" type="text" style="width: 250px; height: 20px"  
                                                maxlength="6" onkeypress="return NumbersOnly(event);" class="AppSearchText Mandatory"/>
                                            
                                            <asp:Button ID="billtxtBTN" runat="server" 
                                                Text="Button" CssClass="hide" />
                                        </td>
                                        <td style="text-align: left;">
                                            Bill Amt
                                        </td>
                                        <td>
                                            <asp:TextBox ID="txtbillamt" runat="server" Width="250px" Text="0.00" 
                                                Style="text-align: right" ReadOnly="True" Height="20px"></asp:TextBox>
                                        </td>
                                        <td style="text-align: left;">
                                            Concession Amount
                                        </td>
                                        <td >
                                            <asp:TextBox ID="txtconcession" runat="server" class="AppSearchText Mandatory" Width="250px"
                                                Height="20px" Text="0.00" Style="text-align: right" 
                                                onkeypress="return NumbersOnly(event);" /> 
                                        </td>
                                        <td style="text-align: left;">
                                            Credit Amount
                                        </td>
                                        <td >
                                            <asp:TextBox ID="txtcreditamt" runat="server" Width="250px" Text="0.00" 
                                                Style="text-align: right" Height="20px" 
                                                ReadOnly="True"></asp:TextBox>
                                        </td>
                                        <td style="text-align: left;">
                                            Patient Paying
                                        </td>
                                        <td >
                                            <asp:TextBox ID="txtpatpay" runat="server" Width="250px" Text="0.00" 
                                                Style="text-align: right" Height="20px" 
                                                ReadOnly="True"></asp:TextBox>
                                        </td>
                                        <td style="text-align: left;">
                                            Balance
                                        </td>
                                        <td >
                                            <asp:TextBox ID="txtbalance" runat="server" Width="250px" Text="0.00" 
                                                Style="text-align: right" Height="20px" ReadOnly="True"></asp:TextBox>
                                        </td>
                                          <td style="text-align: left;">
                                            Concession Authorisedby
                                        </td>
                                        <td>
                                            <asp:DropDownList ID="cmbconauth" runat="server" 
                                                disabled="disabled" class="Mandatory" 
                                                Width="260px" Height="30px">
                                            </asp:DropDownList>
                                        </td>
                                        <td style="text-align: left;">
                                            Concession Category
                                        </td>
                                        <td>
                                            <asp:DropDownList ID="cmbconcategory" runat="server" 
                                                class="Mandatory" disabled="disabled" Width="260px" Height="30px">
                                            </asp:DropDownList>
                                        </td>
                                        <td style="text-align: left;">
                                            Remarks
                                        </td>
                                        <td>
                                            <textarea id="txtremarks" runat="server" style="width:88%;height:50px;" rows="3" 
                                                maxlength="490"></textarea>
                                            
                                        </td>
                                         <td style="text-align: left;">
                                            Bill</td>
                                        <td>
                                            <asp:CheckBox ID="checkbill" runat="server" />
                                        </td>
                                    </tr>
                            </table>        
                        </div>
                 </div>
                    </ContentTemplate>
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="billtxtBTN" EventName="click" />
            </Triggers>
        </asp:UpdatePanel>
                <asp:UpdatePanel ID="updatepanel2" runat="server">
            <ContentTemplate>
                                        <input type="hidden" id="hidbalance" runat="server" />
                                        <input type="hidden" id="Hidden1" runat="server" />
                                        <input id="btnnew" runat="server" type="button" accesskey="N" class="NewButton" 
                value="New [Alt+N]" style="height: 30px; width: 100px; display: none" />
                                        <asp:button runat="server" id="btnsearch" CssClass="NewButton" AccessKey="R" 
                Text="Search [Alt+R]" Height="30px" Width="100px" />
                                        <asp:button runat="server" id="btndelete" CssClass="hide" 
                 Text="Delete " Height="30px" Width="100px" />
                                        <input id="dltbtn" runat="server" type="button" accesskey="L" class="NewButton" 
                value="Delete [Alt+L]" style="height: 30px; width: 100px; display: none" />
                                        <asp:Button runat="server" ID="btnsave" CssClass="NewButton" Text="Save " 
                                      Height="30px" Width="100px" Style="display: none;"/>
                                           <input id="btnPrint" runat="server" type="button" accesskey="P" disabled="True" 
                                  class="NewButton" value="Print [Alt+P]" style="height: 30px; width: 100px;"/>
                                        <input id="btsave" runat="server" type="button" accesskey="S" class="NewButton" 
                                         value="Save [Alt+S]" style="height: 30px; width: 100px;"/>
                                        <asp:Button runat="server" ID="btclear" CssClass="NewButton" AccessKey="C" 
                                            Text="Clear[Alt+C]" Height="30px" Width="100px"/>
                                        <input id="btnClose" runat="server" type="button" accesskey="o" class="NewButton" 
                value="Close [Alt+O]" style="height: 30px; width: 100px;" />
            
                    </ContentTemplate>
            <Triggers>
                <asp:AsyncPostBackTrigger ControlID="btclear" EventName="click" />
            </Triggers>
        </asp:UpdatePanel>
        <asp:TextBox ID="txtreason" runat="server" 
                Style="width: 85%;"></asp:TextBox>

                        </td>
                    </tr>

                </table>
            </div>

        </div>

         <iframe id="ifrmPrint" style="display: none;"></iframe>


    </form>
</body>
</html>
