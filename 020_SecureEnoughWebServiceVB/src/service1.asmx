<%@ WebService Class="SecureEnoughWebServiceVB.Service1" %>
