<%@ WebService Class="SessionAndExceptionDemoServiceVB.Service1" %>
