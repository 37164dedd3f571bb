<%@ WebService Class="SecureEnoughWebServiceCS.Service1" %>
