<%@ Application Inherits="SessionAndExceptionDemoServiceVB.Global" %>
