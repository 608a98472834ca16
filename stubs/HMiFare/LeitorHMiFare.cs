// Stand-in for the HMiFare COM Mifare reader (coclass HMiFareImpClass), which can't be had here.
// It is a reader that is connected but has no card in its field: detectRWD says present, and
// every card operation fails with the "no card" error. The Card event is never raised.
// CreateObject("HMiFare.HMiFareImp") finds it by its ProgId.
using System.Runtime.InteropServices;

namespace HMiFare.Stub
{
    [ProgId("HMiFare.HMiFareImp")]
    public class LeitorHMiFare : HMiFareImp
    {
        private const byte SEM_ERRO = 0;
        private const byte SEM_CARTAO = 1;

        private byte m_ultimoErro = SEM_ERRO;

#pragma warning disable CS0067 // no card ever comes near this reader
        public event IHMiFareImpEvents_CardEventHandler Card;
#pragma warning restore CS0067

        public bool detectRWD() { m_ultimoErro = SEM_ERRO; return true; }

        public string read() { m_ultimoErro = SEM_CARTAO; return string.Empty; }

        public bool write(string info) { m_ultimoErro = SEM_CARTAO; return false; }

        public string getVersion() { return "HMiFare (stand-in) " + typeof(LeitorHMiFare).Assembly.GetName().Version; }

        public bool autoMode(bool enabled) { m_ultimoErro = SEM_ERRO; return true; }

        public bool halt() { m_ultimoErro = SEM_CARTAO; return false; }

        public bool request() { m_ultimoErro = SEM_CARTAO; return false; }

        public string getErrorDescription(byte errorId)
        {
            return errorId == SEM_ERRO ? "Sem erro" : errorId == SEM_CARTAO ? "Nenhum cartão na leitora" : "Erro desconhecido " + errorId;
        }

        public byte getLastError() { return m_ultimoErro; }
    }
}
