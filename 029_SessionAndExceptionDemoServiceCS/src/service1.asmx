<%@ WebService Class="SessionAndExceptionDemoServiceCS.Service1" %>
