namespace DorroRo.Domain {
    /// <summary>
    /// The National Authority for Health (HAS) assesses new medicinal products, following
    /// their marketing authorization (MA), for purposes of reimbursement by Health Insurance.
    /// Drugs for which an SMR has been assigned by HAS will either be included on the list
    /// of drugs reimbursable to Health Insurance, or removed from this list. The SMR level
    /// takes into account the therapeutic effectiveness of the drug and relevant public
    /// health objectives such as unmet medical need and innovation. Main SMR degrees: Major,
    /// Important, Moderate, Low, Insufficient and undefined.
    /// </summary>
    public enum SmrDegree
    {
        /// <summary>
        /// JNULL means no degree supplied, while UNDEFINED (0) is a degree the service reports.
        /// </summary>
        SMRDEGREE_JNULL = -1,
        /// <summary>
        /// From UNDEFINED upward the values rise with the benefit level, MAJOR being highest at 5.
        /// </summary>
        SMRDEGREE_UNDEFINED = 0,
        /// <summary>
        /// Ordering comparisons must exclude JNULL and UNDEFINED, which sit below INSUFFICIENT
        /// without meaning a lower benefit.
        /// </summary>
        SMRDEGREE_INSUFFICIENT = 1,
        SMRDEGREE_LOW = 2,
        SMRDEGREE_MODERATE = 3,
        SMRDEGREE_IMPORTANT = 4,
        SMRDEGREE_MAJOR = 5,
    }
    ;
}
