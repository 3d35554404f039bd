<%@ Control Language="C#" AutoEventWireup="true" CodeBehind="RoundedFooter.ascx.cs" Inherits="RoundedFooter" %>

<div class="rounded-corner-container">
    <div class="rounded-corner-4 gray"> </div>
    <div class="rounded-corner-3 gray"> </div>
    <div class="rounded-corner-2 gray"> </div>
    <div class="rounded-corner-1 gray"> </div>
</div>
