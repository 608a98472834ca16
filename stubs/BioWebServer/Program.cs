// Stand-in for the face (ABIS) server that Galnelia.BioWeb.FaceGalneliaComunicacao talks to:
// GET abis/get, POST abis/delete, abis/enroll, abis/identify over HTTP JSON with Basic auth.
// Faces are kept in memory; identify matches a face only when its data is exactly the same.
// Use: BioWebServer.exe <porta> [usuario senha]   (listens on http://127.0.0.1:<porta>/)
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Galnelia.Stubs.BioWebServer
{
    public class ServidorFace
    {
        private readonly HttpListener m_listener = new HttpListener();
        private readonly Dictionary<string, string> m_faces = new Dictionary<string, string>();
        private readonly string m_basicAuth;

        public ServidorFace(int porta, string usuario, string senha)
        {
            m_listener.Prefixes.Add("http://127.0.0.1:" + porta + "/");
            if (usuario != null)
                m_basicAuth = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(usuario + ":" + senha));
        }

        public void Iniciar()
        {
            m_listener.Start();
            m_listener.BeginGetContext(Atender, null);
        }

        public void Parar()
        {
            m_listener.Close();
        }

        private void Atender(IAsyncResult ar)
        {
            HttpListenerContext ctx;
            try { ctx = m_listener.EndGetContext(ar); m_listener.BeginGetContext(Atender, null); }
            catch (Exception) { return; }

            int status = 200;
            object resposta;
            try
            {
                if (m_basicAuth != null && ctx.Request.Headers["Authorization"] != m_basicAuth)
                {
                    status = 401;
                    resposta = new { message = "Usuário ou senha inválidos" };
                }
                else
                {
                    string corpo = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd();
                    resposta = Executar(ctx.Request.HttpMethod, ctx.Request.Url.AbsolutePath, ctx.Request.QueryString["externalId"], corpo, ref status);
                }
            }
            catch (Exception ex)
            {
                status = 400;
                resposta = new { message = ex.Message };
            }

            byte[] dados = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(resposta));
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = "application/json; charset=utf-8";
            ctx.Response.ContentLength64 = dados.Length;
            ctx.Response.OutputStream.Write(dados, 0, dados.Length);
            ctx.Response.Close();
        }

        private object Executar(string metodo, string caminho, string idExterno, string corpo, ref int status)
        {
            lock (m_faces)
            {
                switch (metodo + " " + caminho.TrimEnd('/').ToLowerInvariant())
                {
                    case "GET /abis/get":
                        if (idExterno != null && m_faces.ContainsKey(idExterno))
                            return new { externalId = idExterno, face = m_faces[idExterno] };
                        status = 404;
                        return new { message = "Face não encontrada: " + idExterno };

                    case "POST /abis/enroll":
                        JObject dados = JObject.Parse(corpo);
                        string id = dados.Value<string>("ExternalId"), face = dados.Value<string>("Face");
                        if (string.IsNullOrEmpty(id) || string.IsNullOrEmpty(face))
                            throw new ArgumentException("Face e ExternalId são obrigatórios");
                        m_faces[id] = face;
                        return new { success = true, externalId = id };

                    case "POST /abis/delete":
                        string idExcluir = JsonConvert.DeserializeObject<string>(corpo);
                        if (!m_faces.Remove(idExcluir))
                        {
                            status = 404;
                            return new { message = "Face não encontrada: " + idExcluir };
                        }
                        return new { success = true, externalId = idExcluir };

                    case "POST /abis/identify":
                        string faceProcurada = JObject.Parse(corpo).Value<string>("Face");
                        var encontrados = m_faces.Where(f => f.Value == faceProcurada).Select(f => new { externalId = f.Key }).ToList();
                        return new { match = encontrados.Count > 0, result = encontrados };
                }
                status = 404;
                return new { message = "Recurso não encontrado: " + metodo + " " + caminho };
            }
        }

        public static void Main(string[] args)
        {
            var servidor = new ServidorFace(int.Parse(args[0]), args.Length > 2 ? args[1] : null, args.Length > 2 ? args[2] : null);
            servidor.Iniciar();
            Console.WriteLine("Servidor de faces em http://127.0.0.1:" + args[0] + "/ (Ctrl+C encerra)");
            System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite);
        }
    }
}
