// Stand-in for the Office core interop types (Microsoft.Office.Core) that the Excel calls name.
namespace Microsoft.Office.Core
{
    public enum MsoAppLanguageID { msoLanguageIDInstall = 1, msoLanguageIDUI = 2, msoLanguageIDHelp = 3 }
}
