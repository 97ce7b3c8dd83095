<%@ Page AutoEventWireup="false" Inherits="Example._Default" %>
<%@ Register TagPrefix="dv" Namespace="DORLERO.Validators" Assembly="DORLEROValidators" %>
<html>
<body>
<form runat="server">
CreditCard <asp:TextBox ID="CreditCardBox" runat="server" />
<dv:CreditCardValidator ID="CreditCard" runat="server" ControlToValidate="CreditCardBox" ErrorMessage="CreditCard is not valid" /><br />
Date <asp:TextBox ID="DateBox" runat="server" />
<dv:DateValidator ID="Date" runat="server" ControlToValidate="DateBox" ErrorMessage="Date is not valid" /><br />
Email <asp:TextBox ID="EmailBox" runat="server" />
<dv:EmailValidator ID="Email" runat="server" ControlToValidate="EmailBox" ErrorMessage="Email is not valid" /><br />
EuroDate <asp:TextBox ID="EuroDateBox" runat="server" />
<dv:EuroDateValidator ID="EuroDate" runat="server" ControlToValidate="EuroDateBox" ErrorMessage="EuroDate is not valid" /><br />
GUID <asp:TextBox ID="GUIDBox" runat="server" />
<dv:GUIDValidator ID="GUID" runat="server" ControlToValidate="GUIDBox" ErrorMessage="GUID is not valid" /><br />
Integer <asp:TextBox ID="IntegerBox" runat="server" />
<dv:IntegerValidator ID="Integer" runat="server" ControlToValidate="IntegerBox" ErrorMessage="Integer is not valid" /><br />
Number <asp:TextBox ID="NumberBox" runat="server" />
<dv:NumberValidator ID="Number" runat="server" ControlToValidate="NumberBox" ErrorMessage="Number is not valid" /><br />
Range <asp:TextBox ID="RangeBox" runat="server" />
<dv:RangeValidator ID="Range" runat="server" ControlToValidate="RangeBox" ErrorMessage="Range is not valid" /><br />
Time <asp:TextBox ID="TimeBox" runat="server" />
<dv:TimeValidator ID="Time" runat="server" ControlToValidate="TimeBox" ErrorMessage="Time is not valid" /><br />
USDate <asp:TextBox ID="USDateBox" runat="server" />
<dv:USDateValidator ID="USDate" runat="server" ControlToValidate="USDateBox" ErrorMessage="USDate is not valid" /><br />
USPhone <asp:TextBox ID="USPhoneBox" runat="server" />
<dv:USPhoneValidator ID="USPhone" runat="server" ControlToValidate="USPhoneBox" ErrorMessage="USPhone is not valid" /><br />
USSSN <asp:TextBox ID="USSSNBox" runat="server" />
<dv:USSSNValidator ID="USSSN" runat="server" ControlToValidate="USSSNBox" ErrorMessage="USSSN is not valid" /><br />
USZipCode <asp:TextBox ID="USZipCodeBox" runat="server" />
<dv:USZipCodeValidator ID="USZipCode" runat="server" ControlToValidate="USZipCodeBox" ErrorMessage="USZipCode is not valid" /><br />
<asp:Button ID="Check" runat="server" Text="Check" />
</form>
</body>
</html>
