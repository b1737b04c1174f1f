/*
 * Drives a Kawasaki robot controller over a KRcc Commu TCP session. The constructor opens the
 * session, sends a series of read commands whose replies overwrite resDataArray, round-trips the
 * piece counter through pzCounter, then saves and reloads the program file. Every controller
 * command is skipped while the session is down. pzCounter reads and writes the controller variable
 * i_cicli, and sendProgram answers the controller's prompts through an ASInquiry callback.
 */
using System;
using System.Collections;
using KRcc;

namespace IOB_WIN
{
    public class IobKawasaki : IobGeneric
    {
        /// <summary>
        /// Session created in the constructor. Every member checks IsConnected before sending a
        /// command.
        /// </summary>
        protected Commu KAWASAKI_ref;
        /// <summary>
        /// Reply lines of the most recent command. Each command replaces the list, so only the last
        /// reply is kept.
        /// </summary>
        protected ArrayList resDataArray;
        protected string comando;
        // Dizionario nomi LUT
        private System.Collections.Generic.Dictionary<string, string> signLUT = new System.Collections.Generic.Dictionary<string, string>();


        public IobKawasaki(AdapterForm caller, IobConfiguration IOBConf) : base(caller, IOBConf)
        {

            try
            {
                // inizializzo KAWASAKI
                KAWASAKI_ref = new Commu("TCP " + IOBConf.cncIpAddr);

                // Each block re-checks IsConnected, so a session that drops midway skips the
                // remaining commands.
                if (KAWASAKI_ref.IsConnected)
                {
                    resDataArray = KAWASAKI_ref.command("where", 3000);
                    // Only the first reply line is echoed to the console.
                    System.Console.WriteLine(resDataArray[0]);
                }

                if (KAWASAKI_ref.IsConnected)
                {
                    resDataArray = KAWASAKI_ref.command("TYPE TASK (1004)", 3000);
                }
                if (KAWASAKI_ref.IsConnected)
                {
                    resDataArray = KAWASAKI_ref.command("TYPE $id_true", 3000);
                }
                if (KAWASAKI_ref.IsConnected)
                {
                    resDataArray = KAWASAKI_ref.command("TYPE $status", 3000);
                    resDataArray = KAWASAKI_ref.command("TYPE $signal", 3000);
                }
                if (KAWASAKI_ref.IsConnected)
                {
                    resDataArray = KAWASAKI_ref.command("TYPE i_prelevati", 3000);
                    resDataArray = KAWASAKI_ref.command("TYPE i_cicli", 3000);
                    resDataArray = KAWASAKI_ref.command("TYPE r_tempo", 3000);
                }
                if (KAWASAKI_ref.IsConnected)
                {

                    resDataArray = KAWASAKI_ref.command("TYPE $exe", 3000);
                }
                // Writes 100 to i_cicli, reads it back, then puts the old value back. If the first
                // read is not a number, i_cicli is left untouched.
                int currCountVal;
                if (KAWASAKI_ref.IsConnected && int.TryParse(KAWASAKI_ref.command("TYPE i_cicli", 3000)[0].ToString().Replace("/n", "").Replace("/r", ""), out currCountVal))
                {
                    pzCounter = 100;
                    int currCountVal2 = pzCounter;
                    pzCounter = currCountVal;
                }

                // Both calls receive "default", which becomes "prog/default.as", so the program is
                // saved to the same file it is then loaded back from.
                saveProgram("prog", "default");
                sendProgram("prog", "default");
            }
            catch (Exception exc)
            {
                System.Console.WriteLine(exc.Message);
                // The error is written to the console and rethrown, so construction fails.
                throw;
            }

        }


        // GETTER/SETTER contapezzi (variabile i_cicli)
        private int pzCounter
        {
            get
            {
                // Returns 0 when disconnected or when the first reply line does not parse as a
                // number.
                int retVal = 0;
                if (KAWASAKI_ref.IsConnected)
                {
                    this.resDataArray = this.KAWASAKI_ref.command("TYPE i_cicli", 3000);
                    int.TryParse(this.resDataArray[0].ToString().Replace("/n", "").Replace("/r", ""), out retVal);
                }
                return retVal;
            }
            set
            {
                if (KAWASAKI_ref.IsConnected)
                {
                    // Sends an assignment command: for example, value 100 gives "i_cicli=100". The
                    // reply is stored but not checked.
                    this.comando = String.Format("i_cicli={0}", value);
                    this.resDataArray = this.KAWASAKI_ref.command(comando, 3000);
                }
            }
        }

        // Program manipulation
        private void saveProgram(string progDir = "prog", string progName = "current.as")
        {
            // Adds the .as extension only when it is missing: "current" becomes "current.as",
            // while "current.as" is kept as is.
            progName = progName.EndsWith(".as") ? progName : progName + ".as";
            string progPath = String.Format("{0}/{1}", progDir, progName);

            // INFO: prima di salvare devo fermare ciclo!!!
            if (KAWASAKI_ref.IsConnected)
            {
                this.resDataArray = this.KAWASAKI_ref.command("ferma", 3000);
                this.resDataArray = this.KAWASAKI_ref.command("togli", 3000);
                int resp = KAWASAKI_ref.save(progPath);
            }
        }
        private void sendProgram(string progDir = "prog", string progName = "default.as")
        {
            progName = progName.EndsWith(".as") ? progName : progName + ".as";
            string progPath = String.Format("{0}/{1}", progDir, progName);

            if (KAWASAKI_ref.IsConnected)
            {
                // The callback answers the controller's load prompts with the text for each known
                // prompt, and returns null for any other prompt.
                KAWASAKI_ref.asInquiry = new ASInquiry((as_msg) =>
                {
                    Console.WriteLine(as_msg);
                    if (as_msg.StartsWith("Are you sure ?"))
                    {
                        return "0\n";    // Load
                    }
                    else if (as_msg.StartsWith("Load data?"))
                    {
                        return "1\n";   // Not Load
                    }
                    else
                    {
                        return null;
                    }
                });
                // Loads the file built above, with the "/Q" option passed to the library.
                KAWASAKI_ref.load(progPath, "/Q");
            }
        }

    }
}
