// Stand-in for the Windows shell's COM object "Shell.Application" (Shell32), which does not
// exist under Mono. Only what Person's muda_icone calls: NameSpace(folder).ParseName(file).GetLink
// and, on that shortcut, ShowCommand, Description, SetIconLocation and Save. It works on the
// real folder and .lnk file (Shell Link binary format): Save rewrites the link's description,
// icon and show command and keeps the rest of the file as it was.
// CreateObject("Shell.Application") finds it by its ProgId.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace Shell.Stub
{
    [ProgId("Shell.Application")]
    public class ShellApplication
    {
        /// <summary>Nothing when the folder does not exist, as the shell does.</summary>
        public Folder NameSpace(object pasta)
        {
            string caminho = Convert.ToString(pasta);
            return Directory.Exists(caminho) ? new Folder(caminho) : null;
        }
    }

    public class Folder
    {
        private readonly string m_caminho;

        internal Folder(string caminho) { m_caminho = caminho; }

        /// <summary>Nothing when the folder has no item of that name.</summary>
        public FolderItem ParseName(string nome)
        {
            string caminho = Path.Combine(m_caminho, nome);
            return File.Exists(caminho) || Directory.Exists(caminho) ? new FolderItem(caminho) : null;
        }
    }

    public class FolderItem
    {
        private readonly string m_caminho;

        internal FolderItem(string caminho) { m_caminho = caminho; }

        public ShellLinkObject GetLink { get { return new ShellLinkObject(m_caminho); } }
    }

    public class ShellLinkObject
    {
        private const int TAMANHO_CABECALHO = 0x4C;
        private const int TEM_ID_LIST = 0x1, TEM_LINK_INFO = 0x2, EH_UNICODE = 0x80;
        // Flags of the optional strings in their file order: name (description), relative path,
        // working dir, arguments, icon location.
        private static readonly int[] FLAGS_TEXTOS = { 0x4, 0x8, 0x10, 0x20, 0x40 };
        private const int DESCRICAO = 0, ICONE = 4;

        private readonly string m_arquivo;
        private readonly byte[] m_cabecalho;
        private readonly byte[] m_alvo;
        private readonly string[] m_textos = new string[5];
        private readonly byte[] m_extras;

        internal ShellLinkObject(string arquivo)
        {
            m_arquivo = arquivo;
            byte[] dados = File.ReadAllBytes(arquivo);
            if (dados.Length < TAMANHO_CABECALHO || BitConverter.ToInt32(dados, 0) != TAMANHO_CABECALHO)
                throw new InvalidDataException("O arquivo não é um atalho: " + arquivo);

            m_cabecalho = new byte[TAMANHO_CABECALHO];
            Array.Copy(dados, m_cabecalho, TAMANHO_CABECALHO);
            int flags = BitConverter.ToInt32(dados, 20);
            int pos = TAMANHO_CABECALHO;
            if ((flags & TEM_ID_LIST) != 0) pos += 2 + BitConverter.ToUInt16(dados, pos);
            if ((flags & TEM_LINK_INFO) != 0) pos += BitConverter.ToInt32(dados, pos);
            m_alvo = new byte[pos - TAMANHO_CABECALHO];
            Array.Copy(dados, TAMANHO_CABECALHO, m_alvo, 0, m_alvo.Length);

            bool unicode = (flags & EH_UNICODE) != 0;
            for (int i = 0; i < FLAGS_TEXTOS.Length; i++)
            {
                if ((flags & FLAGS_TEXTOS[i]) == 0) continue;
                int caracteres = BitConverter.ToUInt16(dados, pos);
                int bytes = unicode ? caracteres * 2 : caracteres;
                m_textos[i] = (unicode ? Encoding.Unicode : Encoding.Default).GetString(dados, pos + 2, bytes);
                pos += 2 + bytes;
            }
            m_extras = new byte[dados.Length - pos];
            Array.Copy(dados, pos, m_extras, 0, m_extras.Length);
        }

        public int ShowCommand { set { BitConverter.GetBytes(value).CopyTo(m_cabecalho, 60); } }

        public string Description { set { m_textos[DESCRICAO] = value; } }

        public void SetIconLocation(string caminho, int indice)
        {
            m_textos[ICONE] = caminho;
            BitConverter.GetBytes(indice).CopyTo(m_cabecalho, 56);
        }

        /// <summary>Writes the strings back as Unicode, the form the shell itself writes.</summary>
        public void Save()
        {
            int flags = BitConverter.ToInt32(m_cabecalho, 20) | EH_UNICODE;
            var textos = new List<byte>();
            for (int i = 0; i < FLAGS_TEXTOS.Length; i++)
            {
                if (m_textos[i] == null) { flags &= ~FLAGS_TEXTOS[i]; continue; }
                flags |= FLAGS_TEXTOS[i];
                textos.AddRange(BitConverter.GetBytes((ushort)m_textos[i].Length));
                textos.AddRange(Encoding.Unicode.GetBytes(m_textos[i]));
            }
            BitConverter.GetBytes(flags).CopyTo(m_cabecalho, 20);

            using (var arquivo = new FileStream(m_arquivo, FileMode.Create))
            {
                arquivo.Write(m_cabecalho, 0, m_cabecalho.Length);
                arquivo.Write(m_alvo, 0, m_alvo.Length);
                arquivo.Write(textos.ToArray(), 0, textos.Count);
                arquivo.Write(m_extras, 0, m_extras.Length);
            }
        }
    }
}
