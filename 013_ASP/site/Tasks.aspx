<%@ Page Language="C#" Inherits="ASP.tasks_aspx" ClassName="tasks_aspx_stub" %>
