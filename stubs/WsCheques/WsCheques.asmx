<%@ WebService Language="VB" Class="WsChequesStub.WsCheques, WsChequesStub" %>
<%-- Stand-in for the WsCheques web service, for the tests and the example only. --%>
