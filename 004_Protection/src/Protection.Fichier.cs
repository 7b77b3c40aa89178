namespace Protection
{
	public partial class Protection
	{
		// Choisit le registre à lire selon le système : 64 bits (WOW6432Node) ou 32 bits
		private bool testFichier(ref short Num)
		{
			return System.Environment.Is64BitOperatingSystem ? testFichierx86(ref Num) : testFichierx64(ref Num);
		}
	}
}
