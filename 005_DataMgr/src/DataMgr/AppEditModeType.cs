namespace DataMgr
{
    /// <summary>
    /// Edit mode of the app
    /// </summary>
    public enum AppEditModeType
    {
        /// <summary>
        /// The numeric values are fixed explicitly, so stored or compared integers keep their
        /// meaning if the members are reordered.
        /// </summary>
        General = 0,
        Admin = 1,
    }
}
