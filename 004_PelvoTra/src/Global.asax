<%@ Application Inherits="PelvoTra.Global" %>
