/*
 * Holds the shared Word Application and Document. modAddToCyraNia and modAddToExistingDoc save
 * objDoc, so it must be set before they run.
 */
#pragma warning disable 1591

namespace WordConnector
{
    using System.Runtime.CompilerServices;
    using Microsoft.Office.Interop.Word;
    using Microsoft.VisualBasic.CompilerServices;
    internal sealed class modOffice
    {
        private static Application _objOfficeApp;

        private static Document _objDoc;

        public static Application objOfficeApp
        {
            get
            {
                return _objOfficeApp;
            }

            // Synchronized on a static setter locks on the type, so concurrent assignments run one
            // at a time; reads take no lock.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _objOfficeApp = value;
            }
        }

        public static Document objDoc
        {
            get
            {
                return _objDoc;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _objDoc = value;
            }
        }
    }
}
