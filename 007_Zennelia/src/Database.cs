namespace Zennelia
{
    /// <summary>
    /// Datenbanktypen die von FL erkennbar sind
    /// </summary>
    public enum Database { Missing=0, Classic, Manager, SQL, Unknown, Express = Classic, DocumentManagement = Manager, CustomerAndContactManagement = SQL };
}
