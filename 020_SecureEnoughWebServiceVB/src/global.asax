<%@ Application Inherits="SecureEnoughWebServiceVB.Global" %>
