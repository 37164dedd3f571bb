<%@ Application Inherits="ValidatorControlVB.Global" %>
