<%@ WebService Language="VB" Class="WsChequesStub.WsCheques, WsChequesStub" %>
