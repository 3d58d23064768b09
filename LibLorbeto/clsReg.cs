namespace LibLorbeto
{
    /// <summary>
    /// Checks a registration name and serial for a product. It is not the Windows registry.
    /// </summary>
    public class clsReg
    {
        /// <summary>
        /// No key list or key check ships with the program, so no name and serial can be shown to
        /// be valid: every pair is refused and the program runs unregistered.
        /// </summary>
        public bool PassedReg(string Product, string RegName, string RegSerial)
        {
            return false;
        }
    }
}
