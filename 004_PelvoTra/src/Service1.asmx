<%@ WebService Class="PelvoTra.Service1" %>
