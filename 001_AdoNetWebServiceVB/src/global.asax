<%@ Application Inherits="AdoNetWebServiceVB.Global" %>
