<%@ Control AutoEventWireup="false" CodeBehind="Menu.ascx.vb" Inherits="UserControl_Menu" %>
<div class="menu"></div>
