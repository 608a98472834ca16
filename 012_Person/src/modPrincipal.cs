/*
 * Customizes an installed system with a title and support details. Main reads the command-line
 * flags, checks for conexao_db.ini and opens a database session from it. It then reads person.ini
 * into a shared structure, which drives muda_icone as it edits and renames the system's shortcuts
 * under the folder found by RetornaPastaProgramas and on the desktop. After that, the program
 * folder is renamed and the support values are written back through the session's configuration.
 * The session, the loaded structure and the two option flags are static state shared by the
 * methods, so CarregaEstrutura must run before muda_icone. Failures in Main are shown unless -s
 * was passed, and are appended to Log-Erros.txt by GravaErro.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Galnelia.Comum;
using Galnelia.DBA;
using System;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Text;
using System.Threading;

namespace Person
{
    internal static class modPrincipal
    {
        //Pega o sistema que sera personalizado
        private const string SEM_NOME = "Sistema de Acesso";

        /// <summary>
        /// Session shared by Main, CarregaEstrutura and Cria_Database. Main sets its path, database
        /// type and connection string before any LerConfig or SalvarConfig call, so those calls
        /// depend on Main having done that first.
        /// </summary>
        private static Sessao DLLSessao = new Sessao();

        //Monta estrutura que carregará do Person.ini
        private struct stuPersona
        {
            //Endereco suporte
            public string SuporteEndereco;

            //Nome do suporte
            public string SuporteNome;

            //Email suporte
            public string SuporteEmail;

            //titulo do sistema
            public string TituloSistema;
        }

        /// <summary>
        /// Filled once by CarregaEstrutura in Main and read by muda_icone for shortcut descriptions
        /// and new file names. Until then every field, the title included, is null.
        /// </summary>
        private static stuPersona xDADOS;

        /// <summary>
        /// Base folder from RetornaPastaProgramas. The shortcut folder and the folder rename are
        /// both built as this value plus \Acesso\ plus the default system name.
        /// </summary>
        public static string sProgramas;

        /// <summary>
        /// Set by any argument that begins with -s in any letter case. It hides the message boxes
        /// in Main and CarregaEstrutura, but console text and the error log are unaffected.
        /// </summary>
        public static bool xSemMensagem;

        /// <summary>
        /// Set by any argument that begins with -ni. When true, muda_icone still updates, saves and
        /// renames the shortcuts but leaves their icons as they are.
        /// </summary>
        public static bool xNaoTrocaIcone;

        /// <summary>
        /// Returns 0 on success and fills the ID list. Its first int is then handed to
        /// SHGetPathFromIDList by getSpecialFolder.
        /// </summary>
        [DllImport("Shell32.DLL", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        private static extern int SHGetSpecialFolderLocation(int hwnd, int folderid, ref ITEMIDLIST shidl);

        // Version desse metodo (SHGetPathFromIDList) somente a String ANSI.
        [DllImport("Shell32.DLL", EntryPoint = "SHGetPathFromIDListA", CharSet = CharSet.Ansi, SetLastError = true, ExactSpelling = true)]
        private static extern int SHGetPathFromIDList(int shidl, [MarshalAs(UnmanagedType.VBByRefStr)] ref string shPath);

        [STAThread, MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public static void Main()
        {
            try{
                foreach (var arg in My.MyProject.Application.CommandLineArgs)
                {
                    // StartsWith makes this a prefix match after lowercasing, so -s, -S and
                    // -silent all set the flag; -ni does not, since it begins with -n.
                    if (arg.ToLower().StartsWith("-s"))
                        xSemMensagem = true;

                    if (arg.ToLower().StartsWith("-ni"))
                        xNaoTrocaIcone = true;
                }

                // Without this file no connection string can be built, so Main only prints a
                // notice and waits.
                if (File.Exists(My.MyProject.Application.Info.DirectoryPath + "\\conexao_db.ini") == false)
                {
                    Console.WriteLine("");
                    Console.WriteLine(" E necessario primeiramente configurar a conexao com o banco de dados.");
                    Console.WriteLine("");
                    Console.WriteLine(" Pressione qualquer tecla para continuar. . . .");

                    // Polls until a key press is available, then returns from Main without
                    // touching the database, the shortcuts or the log.
                    while (true)
                    {
                        if (Console.KeyAvailable)
                            return;
                    }
                }
                else
                {
                    //Carrega a variável de configuração de sistema
                    DLLSessao.CaminhoApp = My.MyProject.Application.Info.DirectoryPath;
                    ConexaoBancoDeDados xConexao = new ConexaoBancoDeDados(DLLSessao);
                    Galnelia.Comum.ConexaoBancoDeDados.stuCONFIG_BANCO xCONFIGBANCO = xConexao.CarregaArquivo(My.MyProject.Application.Info.DirectoryPath + "\\conexao_db.ini");

                    DLLSessao.TipoBancoDeDados = xCONFIGBANCO.TipoBancoDados;
                    DLLSessao.ConexaoBancoDeDados = xConexao.RetornaStringConexao(xCONFIGBANCO, false);

                    try
                    {
                        // First real database access: any exception here is reported as a failed
                        // connection. The value read becomes the session's title until "tipo" is
                        // overwritten by SalvarConfig at the end of Main.
                        DLLSessao.TituloAplicacao = DLLSessao.LerConfig("tipo");

                    }
                    catch (Exception ex)
                    {
                        Console.WriteLine("");
                        Console.WriteLine(" Falha ao conectar no banco de dados.");
                        Console.WriteLine("");
                        Console.WriteLine(" Pressione qualquer tecla para continuar. . . .");

                        while (true)
                        {
                            if (Console.KeyAvailable)
                                break;
                        }

                        return;
                    }
                    
                    //Procura local onde os icones ficam armazenados
                    sProgramas = Conversions.ToString(RetornaPastaProgramas());

                    //Carrega Variáveis com os parametros do Sistema
                    xDADOS = CarregaEstrutura();

                    //Chama função que altera os icones
                    muda_icone(sProgramas + "\\Acesso\\" + SEM_NOME, SEM_NOME);
                    // Each folder is tried for both the main shortcut and the reception shortcut.
                    // muda_icone does nothing when the folder does not exist, and it ignores a
                    // failed rename.
                    muda_icone(sProgramas + "\\Acesso\\" + SEM_NOME, "Módulo Recepção");
                    
                    // The same two shortcuts are then handled in the current user's desktop
                    // folder.
                    muda_icone(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "Módulo Recepção");
                    muda_icone(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), SEM_NOME);

                    //Alterar Nome da Pasta do Programa
                    try
                    {
                        // Runs after the shortcut calls because those address the folder by its
                        // default name; any failure of the rename is ignored.
                        FileSystem.Rename(sProgramas + "\\Acesso\\" + SEM_NOME, sProgramas + "\\Acesso\\" + xDADOS.TituloSistema);
                    }
                    catch (Exception ex)
                    {

                    }

                    // Fields that person.ini did not supply are still null here, except the title,
                    // which defaults to SEM_NOME. "tipo" receives the title, so a later
                    // LerConfig("tipo") returns it.
                    DLLSessao.SalvarConfig("SuporteEmail", xDADOS.SuporteEmail);
                    DLLSessao.SalvarConfig("SuporteEndereco", xDADOS.SuporteEndereco);
                    DLLSessao.SalvarConfig("SuporteNome", xDADOS.SuporteNome);
                    DLLSessao.SalvarConfig("tipo", xDADOS.TituloSistema);
               }
            }
            catch (Exception ex)
            {
                //Mostra Mensagem avisando caso não exista a Pasta Usada na Principal
                if (!xSemMensagem)
                    Interaction.MsgBox("Houve um erro ao executar a personalização: \r\n" + ex.Message, MsgBoxStyle.Critical);

                // Logged even when xSemMensagem has hidden the message box.
                GravaErro(ex);
            }

        }
        //Caso a pasta usada no programa não seja encontrada,
        //Eh necessario alterar o icone dos usuarios
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public static void muda_icone(string meuDiretorio, string arquivo)
        {
            string pastaPrograma = null;
            object pasta, itemAtalho, atalho;
            // Created late-bound, so every Shell call below is resolved by name at run time and
            // fails only when it is reached.
            var shellApp = RuntimeHelpers.GetObjectValue(Interaction.CreateObject("Shell.Application"));
            pastaPrograma = My.MyProject.Application.Info.DirectoryPath ;
            if (Operators.CompareString(Strings.Right(pastaPrograma, 1), "\\", false) != 0)
                pastaPrograma = pastaPrograma + "\\";
            // NameSpace is called with a by-ref argument array. copyBack asks for any changed
            // value to be written back into args, and that value is then copied into meuDiretorio.
            object[] args = new object[] { meuDiretorio };
            bool[] copyBack = new bool[] { true };
            // Shell.Application.NameSpace returns null for a folder that does not exist, which is
            // why pasta is checked before use.
            object folder1 = NewLateBinding.LateGet(RuntimeHelpers.GetObjectValue(shellApp), null, "NameSpace", args, null, null, copyBack);
            if (copyBack[0])
                meuDiretorio = (string)Conversions.ChangeType(RuntimeHelpers.GetObjectValue(args[0]), typeof(string));
            pasta = RuntimeHelpers.GetObjectValue(folder1);

            if(pasta != null)
            {
                // ParseName looks the shortcut file up by name inside the folder. A missing
                // shortcut yields null, which skips the edit but not the rename further down.
                var folderitem = NewLateBinding.LateGet(RuntimeHelpers.GetObjectValue(pasta), null, "ParseName", new object[] { arquivo + ".lnk" }, null, null, null);
                itemAtalho = RuntimeHelpers.GetObjectValue(folderitem);
                if (itemAtalho != null)
                {
                    atalho = RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(RuntimeHelpers.GetObjectValue(itemAtalho), null, "GetLink", new object[0], null, null, null));
                    if (atalho != null)
                    {
                        // Sets the window state, the description from the loaded title and, unless
                        // -ni was given, the icon from the .icn file in the program folder. Save
                        // then writes these to the .lnk file.
                        NewLateBinding.LateSet(RuntimeHelpers.GetObjectValue(atalho), null, "ShowCommand", new object[] { 2 }, null, null);
                        NewLateBinding.LateSet(RuntimeHelpers.GetObjectValue(atalho), null, "Description", new object[] { xDADOS.TituloSistema }, null, null);
                        if (!xNaoTrocaIcone)
                            NewLateBinding.LateCall(RuntimeHelpers.GetObjectValue(atalho), null, "SetIconLocation", new object[] { "" + pastaPrograma + "\\valdavio.icn", 0 }, null, null, null, true);

                        NewLateBinding.LateCall(RuntimeHelpers.GetObjectValue(atalho), null, "Save", new object[0], null, null, null, true);
                    }

                    atalho = null;
                }

                try
                {
                    // Exact, case-sensitive match. With title "Clinica", "Módulo Recepção" becomes
                    // "Clinica - Recepção.lnk" and any other name becomes "Clinica.lnk". The
                    // rename is attempted even when the shortcut was not found, and its exception
                    // is swallowed.
                    if (Operators.CompareString(arquivo, "Módulo Recepção", false) == 0)
                    {
                        FileSystem.Rename(meuDiretorio + "\\" + arquivo + ".lnk", meuDiretorio + "\\" + xDADOS.TituloSistema + " - Recepção.lnk");
                    }
                    else
                    {
                        FileSystem.Rename(meuDiretorio + "\\" + arquivo + ".lnk", meuDiretorio + "\\" + xDADOS.TituloSistema + ".lnk");
                    }
                    
                }
                catch (Exception ex)
                {
                    
                }
                
                itemAtalho = null;
            }

            pasta = null;
            shellApp = null;
        }

        /// <summary>
        /// Resolves a shell special-folder id to a path, returning an empty string when either
        /// shell call reports failure. The id is passed by ref but is not changed here.
        /// </summary>
        public static string getSpecialFolder(ref int whichFolder)
        {
            string _path;
            ITEMIDLIST shidl;
            // 256 null characters form the ANSI buffer that SHGetPathFromIDList writes into
            // through the VBByRefStr marshaling.
            string item = new string(Conversions.ToChar(Constants.vbNullChar), 256);

            shidl = default(ITEMIDLIST);
            _path = "";
            int tmp;
            // Without Shell32 (Mono), the framework's special folder of the same id is used.
            try { tmp = SHGetSpecialFolderLocation(0, whichFolder, ref shidl); }
            catch (DllNotFoundException) { return Environment.GetFolderPath((Environment.SpecialFolder)whichFolder); }

            // Zero means the location lookup succeeded. For SHGetPathFromIDList it is the reverse:
            // nonzero means success.
            if (tmp == 0)
            {
                tmp = SHGetPathFromIDList(shidl.shellID.SHItem, ref item);

                if (tmp != 0)
                {
                    //Limpa o restante da string do valor gerado pelo caminho
                    _path = Strings.Left(item, checked(Strings.InStr(item, Constants.vbNullChar, Microsoft.VisualBasic.CompareMethod.Binary) - 1));
                }

            }
            return _path;
        }

        /// <summary>
        /// Returns the parent of special folder 24, cut at the last backslash, so C:\A\B\C gives
        /// C:\A\B. If that folder resolves to an empty string, it uses special folder 2 plus the
        /// default system name instead.
        /// </summary>
        public static object RetornaPastaProgramas()
        {
            string sPastaDestino;
            int idPastaEspecial = 24;

            sPastaDestino = getSpecialFolder(ref idPastaEspecial);

            //Busca no Registro o Caminho da Pasta de Programas
            if (Operators.CompareString(sPastaDestino, "", false) != 0)
            {
                sPastaDestino = Strings.Left(sPastaDestino, sPastaDestino.LastIndexOf("\\"));
            }
            else
            {
                idPastaEspecial = 2;
                sPastaDestino = getSpecialFolder(ref idPastaEspecial);
                sPastaDestino = sPastaDestino + "\\" + "Sistema de Acesso";
            }
            // Returned as object; Main converts it with Conversions.ToString.
            return sPastaDestino;
        }


        //Carrega as configurações do Arquivo Person.ini
        //Caso o mesmo não exista ele apresenta uma messagem na tela de instalação
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        private static stuPersona CarregaEstrutura()
        {
            stuPersona xCAMPOS = default;
            
            //Carrega Valores Default
            xCAMPOS.TituloSistema = SEM_NOME;

            if (File.Exists(My.MyProject.Application.Info.DirectoryPath + "\\person.ini"))
            {
                // An exception while reading ends the loop and is ignored, keeping the fields
                // filled so far.
                try
                {
                    int i;
                    var objReader = new System.IO.StreamReader(My.MyProject.Application.Info.DirectoryPath + "\\person.ini");
                    string sLine;
                    string xConfigEspecial;
                    sLine = "";
                    xConfigEspecial = "";
                    i = 0;
                    while (objReader.EndOfStream == false)
                    {

                        sLine = objReader.ReadLine();
                        ++i;
                        if (sLine.Trim().Length > 0)
                        {
                            switch (i)
                            {
                                case 2:
                                    {
                                        xCAMPOS.TituloSistema = sLine;
                                        break;
                                    }
                                case 3:
                                    {
                                        xCAMPOS.SuporteEmail = sLine;
                                        break;
                                    }

                                case 5:
                                    {
                                        xCAMPOS.SuporteEndereco = sLine;
                                        break;
                                    }
                                case 6:
                                    {
                                        xCAMPOS.SuporteNome = sLine;
                                        break;
                                    }
                                case 8:
                                    {
                                        
                                        // Merge example: stored "A" and line "B" give "A;B", while
                                        // an empty stored value gives just "B". The check is a
                                        // substring test, so a line already contained anywhere in
                                        // the stored text, such as "A" within "AB", is not added
                                        // again.
                                        xConfigEspecial = DLLSessao.LerConfig("Config_Especial");
                                        if (!xConfigEspecial.Contains(sLine))
                                        {
                                            if (xConfigEspecial.Length == 0)
                                            {
                                                xConfigEspecial = sLine;
                                            }
                                            else
                                            {
                                                xConfigEspecial = xConfigEspecial + ";" + sLine;
                                            }

                                            DLLSessao.SalvarConfig("Config_Especial", xConfigEspecial);
                                        }
                                            break;
                                    }

                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    
                }
            }
            else if (!xSemMensagem)
            {
                Interaction.MsgBox("Arquivo não existe em: " + My.MyProject.Application.Info.DirectoryPath + "\\person.ini", MsgBoxStyle.Exclamation, "Aviso");
            }
            
            // Returned by value; Main copies it into xDADOS.
            return xCAMPOS;
        }

        /// <summary>
        /// Builds the connection class that matches the session's database type, passing it the
        /// session's connection string. Any type not listed here returns null.
        /// </summary>
        public static IDBConnection Cria_Database()
        {
            IDBConnection xIDBConnection;
            switch (DLLSessao.TipoBancoDeDados)
            {
                case TiposBancoDeDados.MDB:
                    {
                        xIDBConnection = new clsACCESS(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                case TiposBancoDeDados.MSSQL:
                    {
                        xIDBConnection = new clsSQLSERVER(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                case TiposBancoDeDados.ORACLE:
                    {
                        xIDBConnection = new clsORACLE(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                case TiposBancoDeDados.MORACLE:
                    {
                        xIDBConnection = new clsMS_ORACLE(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                case TiposBancoDeDados.SQLCE:
                    {
                        xIDBConnection = new clsSQLCE(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                case TiposBancoDeDados.FireBIRD:
                    {
                        xIDBConnection = new clsFIREBIRD(DLLSessao.ConexaoBancoDeDados);
                        break;
                    }

                default:
                    {
                        xIDBConnection = null;
                        break;
                    }
            }

            // Only a system named exactly "Comunicação online" gets a response timeout of 3. The
            // null test covers the unlisted-type case, and & evaluates both sides, which is
            // harmless because neither side dereferences anything.
            if (Operators.CompareString(DLLSessao.NomeSistema, "Comunicação online", false) == 0 & xIDBConnection != null)
                xIDBConnection.TimeOutResposta = 3;

            return xIDBConnection;
        }

        public enum CompareMethod
        {
            BinaryCompare = 0,
            TextCompare = 1
        }
        /// <summary>
        /// Mirrors the shell ID list only far enough to receive its first int, which
        /// getSpecialFolder passes on as the list pointer.
        /// </summary>
        private struct ITEMIDLIST
        {
            public SHITEMID shellID;
        }

        private struct SHITEMID
        {
            public int SHItem;
            public byte[] itemID;
        }

        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        public static void GravaErro(Exception e)
        {
            // Builds one block for Log-Erros.txt in the program folder. It holds a 30-dash
            // separator, the current time, the message, the inner exception or an empty line, then
            // the source and the stack trace.
            string arquivo = My.MyProject.Application.Info.DirectoryPath + "\\Log-Erros.txt";
            StringBuilder erros = new StringBuilder();
            erros.AppendLine(Strings.StrDup(30, '-'));
            erros.AppendLine(DateAndTime.Now.ToString());
            erros.AppendLine(e.Message);
            if (Information.IsNothing(e.InnerException))
            {
                erros.AppendLine("");
            }
            else
            {
                erros.AppendLine(e.InnerException.ToString());
            }

            erros.AppendLine(e.Source);
            erros.AppendLine(e.StackTrace);
            // Allows up to 10 write attempts with a 500 ms pause after each failure. The counter
            // starts at 1 and the loop stops once it passes 10, so a log that stays locked costs
            // about 5 seconds before the entry is dropped.
            int tentativas = 1;
            while (true)
            {
                try
                {
                    var oWrite = new StreamWriter(arquivo, true);
                    oWrite.WriteLine(erros);
                    oWrite.Close();
                    oWrite.Dispose();
                    break;
                }
                catch (Exception ex)
                {
                    Thread.Sleep(500);
                }

                tentativas = checked(tentativas + 1);
                //17/08/2017 - colocado controle de tentativas, havia ocorrido de ficar em
                //um loop infinito
                if (tentativas > 10) break;
            }
        }
    }
}
