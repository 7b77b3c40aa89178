using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace Protection
{
	public partial class Protection
	{
		// Protection des codes
		// code contient la chaine de caractere de protection
		// 00111001 est toujours present en debut de code
		// cleClient est un nombre calculé à partir des lettres du nom du client
		// cleClient = (Asc(Lettre1)+Asc(lettre2)...+Asc(LettreN))

		private string code;

		private string cle;
		private string Client;

		// Contient le resultat du calcul de la lettre
		private double cleClient;

		//Cette chaine contient la date limite d'accès
		// Elle est sous la forme AaaaJjjjMmmm, avec
		// Aaaa = Année sur quatre chiffres décalée de 995
		// Jjjj : jour sur 4 chiffres décalé de 1050
		// Mmmm : Mois sur 4 chiffres décalé de 1035
		private string Datelimitecodée;
		private DateTime datefin;

		private string clen;

		private int nb_utilisation;

		// Grace à cette vairable, on indique le type de clé
		// pour que le copieur communique sa valeur au client
		public short NumLic;
		public string nomClient;
		public string repertoireData;

		public void test_licence(ref bool demo)
		{
			demo = false;

			// On sauvege le repertoire courant
			string CurPath = FileSystem.CurDir();

			if (!testFichier(ref this.NumLic)) {
				demo = true;
				FileSystem.ChDir(CurPath);
			}

		}

		//Ici on regarde si le code est valide avec la logique
		private short testvalid(ref short Num)
		{

			short flagTestvalid;
			double calculCleClen;

			string codebin;
			int iclen;
			int i;

			string cdcl;

			bool flagExpire = false;

			// on considere que la clé est valide
			flagTestvalid = -1;

			// 1ere verification
			if (StringType.StrCmp(Strings.Left(code, 8), "00111001", false) != 0)
			{
				flagTestvalid = 0;
			}

			// 2eme verification
			if (StringType.StrCmp(Strings.Right(code, 1), "1", false) != 0)
			{
				flagTestvalid = 0;
			}

			// On extrait la partie non codée de la clé
			codebin = Strings.Mid(code, 9, 13);

			// On calcule iclen qui doit etre egal à clen
			iclen = 0;
			for (i = 1; i <= 12; i++)
			{
				if ((StringType.StrCmp(Strings.Mid(codebin, i, 1), "1", false)) == 0)
					iclen = (int)Math.Round(iclen + (Math.Pow(2, i)));
			}

			if (iclen != Conversions.ToDouble(clen))
				flagTestvalid = 0;

			if ((StringType.StrCmp(Strings.Mid(codebin, Num, 1), "1", false)) != 0)
				flagTestvalid = 0;

			calculCleClen = 0;

			// On recalcule la clé avec le nom du client
			// pour verifier que la cle est valide

			int j = Strings.Len(this.nomClient);
			for (i = 1; i <= j; i++)
			{
				calculCleClen = calculCleClen + Strings.Asc(Strings.Mid(this.nomClient, i, 1));
			}

			if (calculCleClen != this.cleClient)
				flagTestvalid = 0;


			//          On teste la date limite
			//          Mais avant on dcale les resultats
			// calcul de la date de fin
			int J = checked((int)Math.Round(Conversion.Val(Strings.Mid(Datelimitecodée, 5, 4)) - 1050));
			int M = checked((int)Math.Round(Conversion.Val(Strings.Mid(Datelimitecodée, 9, 4)) - 1035));
			int ann = checked((int)Math.Round(Conversions.ToDouble(Strings.Mid(Datelimitecodée, 1, 4)) + 995));
			cdcl = "#" + Conversions.ToString(J) + "/" + Conversions.ToString(M) + "/" + Conversions.ToString(ann) + "#";

			try
			{
				this.datefin = Conversions.ToDate(cdcl);
				if (DateAndTime.DateDiff(DateInterval.Day, DateAndTime.Today, this.datefin, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0)
					flagTestvalid = 0;

				//Si le fichier hist existe c'est qu'on a deja utilisé un code
				if (System.IO.File.Exists(this.repertoireData + "\\hist"))
				{
					string aa;
					int J1;
					int m1;
					int ma;
					using (var hist = new System.IO.StreamReader(this.repertoireData + "\\hist", false))
					{
						//on vérifie les dates
						aa = hist.ReadLine();
					}

					if (StringType.StrCmp(aa, null, false) != 0)
					{
						J1 = checked((int)Math.Round(Conversion.Val(Strings.Mid(aa, 7, 4)) - 1050));
						m1 = checked((int)Math.Round(Conversion.Val(Strings.Mid(aa, 12, 4)) - 1035));
						ma = checked((int)Math.Round(Conversions.ToDouble(Strings.Mid(aa, 2, 4)) + 995));
					}
					else
					{
						J1 = DateTime.Now.Day;
						m1 = DateTime.Now.Month;
						ma = DateTime.Now.Year;
					}

					if (StringType.StrCmp(Datelimitecodée, "800510811047", false) != 0)
					{
						cdcl = "#" + Conversions.ToString(J1) + "/" + Conversions.ToString(m1) + "/" + Conversions.ToString(ma) + "#";
						this.datefin = Conversions.ToDate(cdcl);
						if (DateAndTime.DateDiff(DateInterval.Day, DateAndTime.Today, this.datefin, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > 0)
						{
							flagTestvalid = 0;
							flagExpire = true;
						}
					}
				}

				//hors code spécial, s'il reste moins de 115 utilisations, on échoue
				if (StringType.StrCmp(this.Datelimitecodée, "800510811047", false) != 0 & this.nb_utilisation < 115)
					flagTestvalid = 0;

				using (var hist = new System.IO.StreamWriter(this.repertoireData + "\\hist", false))
				{
					string sauvStr;
					if (flagExpire)
					{
						sauvStr = Conversion.Str(ann + 1 - 995) + Conversion.Str(J + 1050) + Conversion.Str(M + 1035);
					}
					else
					{
						sauvStr = Conversion.Str(DateTime.Now.Year - 995) + Conversion.Str(DateTime.Now.Day + 1050) + Conversion.Str(DateTime.Now.Month + 1035);
					}
					hist.WriteLine(sauvStr);
				}

			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
			
			// on retourne la validité de la clé
			return flagTestvalid;
		}


		// Régistre pour Win 10 (x64)
		private bool testFichierx86(ref short Num)
		{
			bool functionReturnValue;

			functionReturnValue = true;

			try
			{
				Microsoft.Win32.RegistryKey cle = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"SOFTWARE\WOW6432Node\MyS2015");

				// on recupere le contenu de la licence dans le registre pour vérifier les logiques

				string strrep = Conversions.ToString(cle.GetValue("cd", "rien"));

				// code contient la chaine de caractere de protection
				// 00111001 est toujours present en debut de code
				this.code = strrep;

				// clen contient un nombre calculé à partir des bits du code
				strrep = Conversions.ToString(cle.GetValue("cl", "rien"));
				this.clen = strrep;

				// Contient le nomn du client
				strrep = Conversions.ToString(cle.GetValue("N", "rien"));
				this.nomClient = strrep;

				strrep = Conversions.ToString(cle.GetValue("V", "rien"));

				// Contient le resultat du calcul de la lettre
				this.cleClient = Conversion.Val(strrep);

				//Cette chaine contient la date limite d'accès
				// Elle est sous la forme AaaaJjjjMmmm, avec
				// Aaaa = Année sur quatre chiffres décalée de 995
				// Jjjj : jour sur 4 chiffres décalé de 1050
				// Mmmm : Mois sur 4 chiffres décalé de 1035

				strrep = Conversions.ToString(cle.GetValue("D", "rien"));
				this.Datelimitecodée = Conversions.ToString(Conversion.Val(strrep));

				strrep = Conversions.ToString(cle.GetValue("Nb", "rien"));
				this.nb_utilisation = checked((int)Math.Round(Conversion.Val(strrep)));

				if (this.nb_utilisation > 1)
				{
					this.nb_utilisation -= 1;
				}

				cle.Close();
				functionReturnValue = this.testvalid(ref Num) != 0;

			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				functionReturnValue = false;

				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

		// Registre pour win Xp (x86)
		private bool testFichierx64(ref short Num)
		{
			bool functionReturnValue;

			functionReturnValue = true;

			Microsoft.Win32.RegistryKey cle = null;

			try
			{
				cle = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(@"SOFTWARE\MyS2015");

				string strrep = "";

				// on recupere le contenu de la licence dans le registre pour vérifier les logiques
				strrep = Conversions.ToString(cle.GetValue("cd", "rien"));

				// code contient la chaine de caractere de protection
				// 00111001 est toujours present en debut de code
				this.code = strrep;

				// clen contient un nombre calculé à partir des bits du code
				strrep = Conversions.ToString(cle.GetValue("cl", "rien"));
				this.clen = strrep;

				// Contient le nomn du client
				strrep = Conversions.ToString(cle.GetValue("N", "rien"));
				this.nomClient = strrep;

				strrep = Conversions.ToString(cle.GetValue("V", "rien"));

				// Contient le resultat du calcul de la lettre
				this.cleClient = Conversion.Val(strrep);

				//Cette chaine contient la date limite d'accès
				// Elle est sous la forme AaaaJjjjMmmm, avec
				// Aaaa = Année sur quatre chiffres décalée de 995
				// Jjjj : jour sur 4 chiffres décalé de 1050
				// Mmmm : Mois sur 4 chiffres décalé de 1035
				strrep = Conversions.ToString(cle.GetValue("D", "rien"));
				this.Datelimitecodée = Conversions.ToString(Conversion.Val(strrep));

				strrep = Conversions.ToString(cle.GetValue("Nb", "rien"));
				this.nb_utilisation = checked((int)Math.Round(Conversion.Val(strrep)));

				if (this.nb_utilisation > 1)
				{
					this.nb_utilisation -= 1;
				}

				cle.Close();
				functionReturnValue = this.testvalid(ref Num) != 0;


			}

			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				functionReturnValue = false;
				if (cle != null)
					cle.Close();
				ProjectData.ClearProjectError();
			}

			return functionReturnValue;
		}

	}

}
