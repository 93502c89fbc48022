using System;
using System.Diagnostics;
using System.IO;
using System.Security;




namespace StringResourceCompiler
{
	/// <summary>
	/// we compile two completely separate string tables from all the resource file.  One for english, and
	/// one for whatever the current language is.  English is the default language compilation, and can
	/// actually get away with no resources.  Strings that are not added to the foreign language tables revert to english.
	/// Strings that don't occur in english are ignored.
	/// </summary>
	class ResourceCompiler
	{
		enum LanguageType { defaultLanguage=0, english=1, russian=2, spanish=3,polish=4,french=5 };

		/// <summary>
		/// please keep this in the same order as LanguageType.
		/// </summary>
		static string[] languageFileSuffix = {
		   ".en.txt", //no language
		   ".en.txt", //english
		   ".ru.txt", //russian
		   ".es.txt", //spanish
		   ".pl.txt", //polish
		   ".fr.txt", //french (canadian french)

		};



		private const string _kStringTableFilePrefix = "StringTable";

		/// <summary>
		/// the source resource files are written in utf-8.  the only way I could find to convert them into .resx files
		/// was to concatenate them all together into a single file tagged for the current language.  The default string table
		/// is considered english, irrespective of the current language.
		/// </summary>
		[STAThread]
		static void Main(string[] args)
		{
			// Starts at english, so defaultLanguage is never run on its own. Each step casts
			// through int to reach the next enum value.
			for (LanguageType currLanguage=ResourceCompiler.LanguageType.english; currLanguage<=LanguageType.french;currLanguage=(LanguageType)(((int)currLanguage)+1))
			{
				// The enum value is used as an index, so languageFileSuffix must stay in
				// LanguageType order.
				processOneLanguage(languageFileSuffix[Convert.ToInt16(currLanguage)]);
			}
		}
		private static void processOneLanguage(string szCurrLanguageSuffix)
		{
			string szStringTableName;
			string[] filenames = Directory.GetFiles(Environment.CurrentDirectory);
			bool bProcess=false;
			bool bHaveLanguage=false;
			bool bIsDefLanguage = false;


			// we use english thrughout non-loc builds
			if (szCurrLanguageSuffix == languageFileSuffix[Convert.ToInt16(LanguageType.defaultLanguage)])
			{
				// English shares the default suffix, so its table becomes the plain
				// StringTable.txt rather than StringTable.en.txt.
				szStringTableName = "StringTable.txt";
					

			}
			else{
				szStringTableName = _kStringTableFilePrefix+szCurrLanguageSuffix;
			}



			//pass the .txt file into resgen to convert it into a .resx file
			Process p = new Process();
			//resgen StringTable.txt StringTable.resx
			
			//these are meant to be run on a 2k or xp box.  p.UseShellExecute doesn't seem to work on 2k
			p.StartInfo.FileName = "resgen";
			string filename="";
			
			

			//blend all files to source so we don't have to put the name of each resource file into the command line.
			StreamWriter fOut = null;

			// false truncates any table left from an earlier run, so entries are not appended
			// twice.
			fOut  = new StreamWriter(szStringTableName, false);




			foreach (string szInFilename in filenames)
			{
					
				filename = Path.GetFileName(szInFilename);
				bHaveLanguage = filename.EndsWith(szCurrLanguageSuffix);
				bProcess      = filename.StartsWith(_kStringTableFilePrefix);
				// For non-default languages this name matches the output file being written, which
				// keeps the table from reading itself back in.
				if (filename==_kStringTableFilePrefix+szCurrLanguageSuffix)
					bIsDefLanguage = true;
				else
					bIsDefLanguage = false;



				if (bProcess)
				{
					if (bHaveLanguage && !bIsDefLanguage)

					{
						StreamReader fInFile = null;
						
						string line;


						Trace.WriteLine("concatenating string resource file: " + filename);
						

						fInFile = new StreamReader(filename, System.Text.Encoding.Default, true);

						fInFile = new StreamReader(filename, true);

						//concatenate the two files.
						while(!fInFile.EndOfStream)
						{
								
							line = fInFile.ReadLine();

							//make sure that we don't have any entries that don't have a value
							if (!line.Trim().EndsWith("="))
							{
								fOut.WriteLine(line);
							}
						}
						fInFile.Close();
		
					}




				}
			}
			fOut.Close();

			// For example, StringTable.ru.txt gives "StringTable.ru.txt StringTable.ru.resx",
			// since only the last extension is removed.
			p.StartInfo.Arguments = szStringTableName +" "+ Path.GetFileNameWithoutExtension(szStringTableName) + ".resx";
			
			Trace.WriteLine("executing command: resgen " + p.StartInfo.Arguments);

			p.StartInfo.UseShellExecute = false;
			p.StartInfo.RedirectStandardOutput = true;
			p.StartInfo.RedirectStandardError = true;
			p.Start();
			string standardOutput = "";
			System.Threading.Thread outReader = new System.Threading.Thread(delegate() { standardOutput = p.StandardOutput.ReadToEnd(); });
			outReader.Start();
			string standardError = p.StandardError.ReadToEnd();
			outReader.Join();
			p.WaitForExit();
			// Failure is judged only by text on standard error, and the exit code is not checked.
			if (standardError.Length>0)
			{
				Trace.WriteLine(standardOutput);
				Trace.WriteLine(standardError);
				// For example, StringTable.ru.txt gives StringTable.ru.txt_errors, which sits
				// beside the table.
				string szErrorFilename = szStringTableName+"_errors";

				Console.WriteLine(standardOutput + "\n\n"+standardError+"\n\nError file: "+szErrorFilename);

				StreamWriter fErrorsFile = new StreamWriter(szErrorFilename);
				fErrorsFile.Write(standardError);
				fErrorsFile.Close();

			}

		}


	}
}
