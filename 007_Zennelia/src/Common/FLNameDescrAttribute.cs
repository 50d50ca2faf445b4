/*
 * Declares two attributes that each keep one string from their constructor and hand it back
 * read-only: NameAttribute keeps a description and AssemblyZennelia a version. AssemblyZennelia
 * may be applied to any target and is itself tagged with a NameAttribute.
 */
using System;

namespace Zennelia.Common
{
    /// <summary>
    /// Editor Zusatz für Name und Beschreibung.
    /// </summary>
    public class NameAttribute : System.Attribute
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="description">Beschreibung.</param>
        public NameAttribute(string description)
        {
            _description = description;
        }

        public string Description
        {
            get { return _description; }
        }

        protected string _description;
    }

    [Name("Zennelia")]
    [AttributeUsageAttribute(AttributeTargets.All)]
    public class AssemblyZennelia : System.Attribute
    {
        private string _version = "";


        public AssemblyZennelia(string version)
        {
            _version = version;
        }
        [Name("Zennelia")]
        public string Version
        {
            get{return _version;}
        }

        /// <summary>
        /// ToString returns the stored version unchanged, so formatting the attribute yields only
        /// that string.
        /// </summary>
        public override string ToString()
        {
            return _version;
        }
    }
}
