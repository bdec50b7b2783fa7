using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
	/// <summary>
	/// Couple commentaire – mise en garde. Objet associant le commentaire d'une alerte « mise en garde » avec la mention en gras « {@ <i>Id de la mise en
	/// garde</i> @} », et la mise en garde associée.
	/// </summary>
	public class WarningCommentCouple : DalverexBean
	{
		/// <summary>
		/// <para>Commentaire accompagné de ses références datées. Texte contenant les marqueurs de type : {@ 79 @}3 mg {@ 29 @} deux fois par jour
		/// </para>
		/// <para>Valeur vide si {@ CouplesMiseEnGardeCommentaire.ID_NOM_MISE_EN_GARDE @} n'est pas {@ 0 @}.</para>
		/// </summary>
		public string Comment
		{
			// The marker text is returned as it stands. Callers parse the {@ id @} markers
			// themselves.
			get
			{
				return Marshal.PtrToStringAnsi(WarningCommentCouple_getComment(_pointer));
			}
		}

		/// <summary>
		/// <para>Mise en garde. Objet représentant la valeur identifiant la mise en garde de la DORRORO.</para>
		/// <note type="caution">Valeur obligatoire pour le bean {@ CouplesMiseEnGardeCommentaire @} mais non reprise dans l'API.</note>
		/// </summary>
		public Warning Warning
		{
			// Each read creates a new Warning wrapper. The couple owns the contained warning, so the wrapper's finalizer is suppressed.
			get
			{
				int pointer = WarningCommentCouple_getWarning(_pointer);

				// A handle of 0 means the couple has no warning, and null is returned instead of a
				// wrapper over 0.
				if (pointer != 0)
				{
					Warning warning = new Warning(pointer);
					GC.SuppressFinalize(warning);
					return warning;
				}
				else
					return null;
			}
		}

		#region Attributs and methods provided by the API

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern IntPtr WarningCommentCouple_getComment(
			int instance);
		
		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern int WarningCommentCouple_getWarning(
			int instance);
		#endregion

		#region Special methods

		internal WarningCommentCouple(int pointer) :
			base(pointer)
		{
		}

		~WarningCommentCouple()
		{
			// The finalizer calls release with whatever _pointer holds, including 0 after Dispose.
			WarningCommentCouple_release(_pointer);
		}

		[DllImport("dorroro.dll", CharSet = CharSet.Ansi, CallingConvention = CallingConvention.StdCall)]
		internal static extern void WarningCommentCouple_release(
			int list);

		/// <summary>
		/// Libère l'espace mémoire occupé par l'instance.
		/// Les instances contenues dans l'objet sont détruites.
		/// </summary>
		public void Dispose()
		{
			// Per the summary, this also destroys the contained Warning. Any Warning obtained
			// earlier from the property then holds a handle that has been released.
			WarningCommentCouple_release(_pointer);
			_pointer = 0;
		}
		#endregion
	}
}
