using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.IO;
using System.Net;

using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Galnelia.BioWeb
{
    public class FaceGalneliaComunicacao
    {
        /// <summary>
        /// Usuario and Senha are read only once, in the constructor; later changes to them do not
        /// alter the stored credential.
        /// </summary>
        public class FaceGalneliaOptions
        {
            public TipoServidor Tipo { get; set; }
            public string UrlServidor { get; set; }
            public string Usuario { get; set; }
            public string Senha { get; set; }
        }

        /// <summary>
        /// The error text travels in MensagemErro, not in the base exception's Message.
        /// </summary>
        public class FaceException : Exception
        {
            public string MensagemErro { get; set; }
        }

        public enum TipoServidor : byte
        {
            FingerSec = 0
        }

        private FaceGalneliaOptions m_options;
        private string m_basicAuth;

        /// <summary>
        /// Serialized as the enroll request body; StationId and UserName keep these fixed defaults
        /// unless set.
        /// </summary>
        private class DadosCadastrarFaceWebService
        {
            public string Face { get; set; }
            public string ExternalId { get; set; }
            public string StationId { get; set; } = "Webservice";
            public string UserName { get; set; } = "Galnelia";
        }

        private class DadosRetornoIdentificacao
        {
            public bool match { get; set; }
            public List<ResultadoIdentificacao> result { get; set; }
        }

        public class ResultadoIdentificacao
        {
            public string externalId { get; set; }
        }

        public FaceGalneliaComunicacao(FaceGalneliaOptions options)
        {
            m_options = options;
            // For Usuario "a" and Senha "b", the string "a:b" encodes to "YTpi", which
            // CriarCliente sends as "Basic YTpi".
            m_basicAuth = Convert.ToBase64String(Encoding.UTF8.GetBytes(string.Format("{0}:{1}", options.Usuario, options.Senha)));
        }

        public string CarregarFace(string idExterno)
        {
            using (var client = CriarCliente())
            {
                try
                {
                    // The id is appended to the query string exactly as passed.
                    var resultado = client.DownloadData(this.m_options.UrlServidor + "abis/get?externalId=" + idExterno);
                    string resultadoTexto = Encoding.UTF8.GetString(resultado); 
                    JObject dadosJson = JsonConvert.DeserializeObject<JObject>(resultadoTexto);
                    return dadosJson.Value<string>("face");
                }
                catch (WebException ex)
                {
                    // The helper always throws, so a web failure reaches the caller as a
                    // FaceException carrying the server's reply text.
                    TratarRetornoErroRequisicao(ex);
                }
            }
            return string.Empty;
        }

        public string ExcluirFace(string idExterno)
        {
            using (var client = CriarCliente())
            {
                try
                {
                    // The body is the id written as a JSON string literal: id 42 is sent as "42",
                    // quotes included.
                    var resultado = client.UploadData(this.m_options.UrlServidor + "abis/delete", Encoding.UTF8.GetBytes("\"" + idExterno + "\""));
                    return Encoding.UTF8.GetString(resultado);
                }
                catch (WebException ex)
                {
                    TratarRetornoErroRequisicao(ex);
                }
            }
            return string.Empty;
        }

        public string CadastrarFace(string idExterno, string face)
        {
            using (var client = CriarCliente())
            {
                try
                {
                    var dados = new DadosCadastrarFaceWebService()
                    {
                        Face = face,
                        ExternalId = idExterno
                    };

                    // Sends
                    // {"Face":...,"ExternalId":...,"StationId":"Webservice","UserName":"Galnelia"}.
                    var resultado = client.UploadData(this.m_options.UrlServidor + "abis/enroll", Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(dados)));
                    return Encoding.UTF8.GetString(resultado);
                }
                catch (WebException ex)
                {
                    TratarRetornoErroRequisicao(ex);
                }
            }
            return string.Empty;
        }

        public string IdentificarFace(string face)
        {
            // Identify checks the URL before sending, while the other operations check it only
            // after a request fails.
            if (string.IsNullOrEmpty(m_options.UrlServidor))
            {
                throw new FaceException { MensagemErro = "Servidor BioWeb não configurado" };
            }

            using (var client = CriarCliente())
            {
                try
                {
                    // The JSON body is assembled by hand, with face placed between the quotes.
                    var resultado = client.UploadData(this.m_options.UrlServidor + "abis/identify", Encoding.UTF8.GetBytes("{\"Face\":\"" + face + "\"}"));
                    DadosRetornoIdentificacao dadosRetorno = JsonConvert.DeserializeObject<DadosRetornoIdentificacao>(Encoding.UTF8.GetString(resultado));

                    // With no match the method falls through and returns an empty string; with a
                    // match it returns the externalId of the first result.
                    if (dadosRetorno.match)
                    {
                        return dadosRetorno.result.First().externalId;
                    }
                }
                catch (WebException)
                {
                    return string.Empty;
                }
            }
            return string.Empty;
        }

        private WebClient CriarCliente()
        {
            // This is a process-wide setting; it stops POSTs from sending "Expect: 100-continue"
            // and waiting for the server's go-ahead.
            System.Net.ServicePointManager.Expect100Continue = false;

            // A new client is made per call, and each caller disposes it through its using block.
            return new WebClient
            {
                Headers =
                {
                    { "Authorization", "Basic " + m_basicAuth },
                    { "Accept", "application/json" },
                    { "Accept-Charset", "utf-8" },
                    { "Content-Type", "application/json" }
                }
            };

        }

        private void TratarRetornoErroRequisicao(WebException exception)
        {
            // An empty URL is reported as a configuration error rather than as the underlying web
            // error.
            if (string.IsNullOrEmpty(m_options.UrlServidor))
            {
                throw new FaceException { MensagemErro = "Servidor BioWeb não configurado" };
            }

            // Response is null when no HTTP reply arrived, such as a failed connection; then the
            // exception's own message is used.
            Stream responseStream = exception.Response?.GetResponseStream();
            string mensagemDeErro = exception.Message;
            if (responseStream != null)
            {
                using (StreamReader reader = new StreamReader(responseStream))
                {
                    mensagemDeErro = reader.ReadToEnd();
                }
            }

            throw new FaceException { MensagemErro = mensagemDeErro };
        }
    }
}
