<%@ WebService Class="SimplestWebServiceVB.TimeService" %>
