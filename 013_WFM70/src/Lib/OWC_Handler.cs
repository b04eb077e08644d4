using System;
using System.Web;
using System.Web.SessionState;
using System.IO;

namespace WFM70.Lib
{
    //이미지 출력에 필요한 스트림을 넘겨준다.
    public class OWC_Handler : IHttpHandler, IReadOnlySessionState {
        public bool IsReusable 
		{
            // Reuse works because the handler keeps no state in fields.
            get { return true; }            
        }

        public void ProcessRequest(HttpContext ctx) 
		{		
			// The key comes as a bare query string with no name, so it is read by position. A
			// request with no query string throws.
			string key = ctx.Request.QueryString[0];			
			byte[] bytes = (byte[])ctx.Session[key];			
			
			//필요 없는 컨텐츠 dump
            ctx.ClearError();
            ctx.Response.Expires = 0;//문서가 메모리에서 만료되기 까지의 시간을 분단위로 지정 0은 캐싱하지 않음
            // Buffering lets ContentType and the status code be set after the bytes are written.
            ctx.Response.Buffer = true;//전송하기 전에 모든 텍스트를 버퍼에 저장함
            ctx.Response.Clear();    // 모든 버퍼를 지운다.
                        
            if(bytes == null)
            {
                ctx.Response.Write("");
            }
            else
            {
                //세션에서 가져가서 버퍼에 쓴 후에 세션에서 스트림을 지움
                MemoryStream ms = new MemoryStream(bytes);
                ms.WriteTo(ctx.Response.OutputStream);
                ms.Close();  // 리소스를 해지한다.
                // Removed after one use, so each image URL works only once.
                ctx.Session.Remove(key);
                ctx.Response.ContentType = "image/png";
                
                // HTTP status 코드를 보낸다.
                ctx.Response.StatusCode = 200;
                // End throws ThreadAbortException to stop the request, so the End below runs only
                // when no image was found, leaving an empty body.
                ctx.Response.End();
            }

            // 현재 요청을 종료한다.
			ctx.Response.End();
        }
    }
}
