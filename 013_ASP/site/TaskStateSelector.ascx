<%@ Control Language="C#" Inherits="ASP.taskstateselector_ascx" ClassName="taskstateselector_ascx_stub" %>
