<%@ WebService Class="StandIn.Service, ServiceHost" %>
