using System.Collections;

namespace BrimeDor.Office.PlugInModel
{
    /// <summary>
    /// Signature of the delgate eventhandler
    /// </summary>
    /// <param name="assemblyPlugInLongName">Long name of the navigateable plugin</param>
    /// <param name="paramList">Sortedlist for parameter passing</param>
    public delegate void DelegateNavigateTo(string assemblyPlugInLongName, SortedList paramList);
}
