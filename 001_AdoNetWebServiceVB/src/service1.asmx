<%@ WebService Class="AdoNetWebServiceVB.Service1" %>
