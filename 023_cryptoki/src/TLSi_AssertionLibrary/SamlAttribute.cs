using System.Collections.Generic;
using System.Xml.Linq;

namespace TLSi_AssertionLibrary
{
    public class SamlAttribute
    {
        public string Name { get; private set; }
        public string Value { get; private set; }

        public SamlAttribute(string name, string value)
        {
            Name = name;
            Value = value;
        }
    }

    /// <summary>
    /// Attributs ajoutés à une assertion (saml:AttributeStatement).
    /// </summary>
    public class SamlAttributeStatement
    {
        private readonly List<SamlAttribute> attributes = new List<SamlAttribute>();

        public void addAttribute(SamlAttribute attribute)
        {
            attributes.Add(attribute);
        }

        internal XElement ToXml(XNamespace saml)
        {
            XElement statement = new XElement(saml + "AttributeStatement");
            foreach (SamlAttribute a in attributes)
            {
                statement.Add(new XElement(saml + "Attribute", new XAttribute("Name", a.Name),
                    new XElement(saml + "AttributeValue", a.Value)));
            }
            return statement;
        }
    }
}
