/*
 * Runs a script file named on the command line through the SolbeTra toolkit's RunAssembly and
 * writes the returned value to the console. Arguments after the script path are read by position,
 * and each one falls back to a default when absent: the SolbeTra.dll reference, empty parameters,
 * an empty connection string and the application's base directory as the folder.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Linq;
using System.Runtime.CompilerServices;

namespace netscript
{
    [global::Microsoft.VisualBasic.CompilerServices.StandardModule()]
    sealed class Module1
    {
        [MethodImpl(MethodImplOptions.NoInlining | MethodImplOptions.NoOptimization)]
        [STAThread()]
        public static void Main()
        {
            var CanalGalviRen = new SolbeTra.GalviRenToolsV20();
            string[] comando_linea = Environment.GetCommandLineArgs();

            // Environment.GetCommandLineArgs puts the executable path at index 0, so fewer than
            // two entries means no script path was given. With only a script, such as 'app
            // script.vb', the count is 2 and every default applies.
            if (comando_linea.Count() < 2)
            {
                Console.WriteLine("No se han pasado la suficiente lista de argumentos, ej: programa.vb [referencias]");
                // Ends the process after the usage message, without reaching RunAssembly.
                ProjectData.EndApp();
            }
            else
            {
                string Referencias = "";
                // Each optional argument is positional, in SolbeTra.netscript2's order: references,
                // parameters, connection string and folder.
                if (comando_linea.Count() > 2)
                    Referencias = comando_linea[2];
                else
                {
                    Referencias = "SolbeTra.dll";
                }

                string Parametros = "";
                if (comando_linea.Count() > 3)
                    Parametros = comando_linea[3];

                string ConnectionString = "";
                if (comando_linea.Count() > 4)
                    ConnectionString = comando_linea[4];

                // The default folder is the directory the executable was loaded from, which can
                // differ from the current working directory.
                string ln_directorio = AppDomain.CurrentDomain.BaseDirectory;
                if (comando_linea.Count() > 5)
                    ln_directorio = comando_linea[5];

                // The toolkit is given the script path as its file source and compiles it in memory.
                Console.WriteLine(CanalGalviRen
                                  .RunAssembly(
                                               "", // Declaracion
                                               "", // Objeto
                                               DateAndTime.Now,
                                               Referencias,
                                               "",
                                               "", //Seleccion
                                               ln_directorio,
                                               ConnectionString,
                                               true,
                                               Parametros,
                                               null,
                                               comando_linea[1]
                                               ));
            }
        }
    }
}
