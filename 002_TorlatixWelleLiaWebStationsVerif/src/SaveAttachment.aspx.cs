/*
 * Streams one attachment to the browser as a download. The name, attachment type and batch,
 * document and page ids come from the query string, and the bytes come from the application
 * server. The response is cleared, sent as application/octet-stream and ended.
 */
using System;
using System.IO;
using System.Web;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Summary description for SaveAttachment.
	/// </summary>
	public class SaveAttachment : System.Web.UI.Page
	{
		protected void Page_Load(object sender, System.EventArgs e)
		{
			Page.Error += Tools.Page_Error;

			string name = System.Web.HttpUtility.UrlDecode(Request.QueryString["name"]);
			// int.Parse throws on a missing or non-numeric value, and the exception reaches the
			// Page.Error handler.
			AttachmentType type = (AttachmentType)int.Parse(Request.QueryString["type"]);
			int batchId = int.Parse(Request.QueryString["batchId"]);
			int documentId = int.Parse(Request.QueryString["documentId"]);
			int pageId = int.Parse(Request.QueryString["pageId"]);

			ApplicationServerWrapper.OpenSession(false);
			byte[] attachment = ApplicationServerWrapper.GetAttachment(batchId, documentId, pageId, name, type);

			Response.Clear();
			Response.ContentType = "application/octet-stream";
			Response.AddHeader("Content-Disposition", "attachment;filename=" + name);
			using (MemoryStream stream = new MemoryStream(attachment))
			{
				stream.WriteTo(Response.OutputStream);
			}
			Response.End();
		}
	}
}
