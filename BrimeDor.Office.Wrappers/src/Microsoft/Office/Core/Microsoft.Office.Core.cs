/*
 * Declares MsoTriState, the Office three-way truth value, matched to the host type by its type
 * library Guid and full name.
 */
namespace Microsoft.Office.Core {


    // TypeLibrary Office, Guid=2DF8D04C-5BFA-101B-BDE5-00AA0044DE52
    // Types
    [System.Runtime.InteropServices.TypeIdentifierAttribute("2df8d04c-5bfa-101b-bde5-00aa0044de52", "Microsoft.Office.Core.MsoTriState")]
    public enum MsoTriState {
        msoTrue = -1,
        msoFalse = 0,
        msoCTrue = 1,
        msoTriStateToggle = -3,
        msoTriStateMixed = -2}
}
