// Stand-in for the DMP server (the national shared medical record), which cannot be had here. It
// speaks what stubs/DMPLibrary sends (see the top of its SoapService.vb): each operation is an XML
// <requete> posted to <domain>/<operation>, answered by one <reponse code="DMPOk"|error>. Its
// records are files of a folder, one a patient (his identifier: INS, else NIR): the record's state,
// the practitioner's authorisation, the patient's web access, and the documents deposited (their
// CDA file and metadata). A record opens at the first call that writes to it.
// It also serves what the DMP part fetches by GET: the LPS parameters (param-lps.xml beside it),
// the CA certificates of the health PKI (/AC/<name>.cer: one self-signed authority a name, made
// with openssl at its first request and kept) and the practitioners' web access (/ps/acces-web/...).
//   ServeurDMP <prefix, e.g. http://127.0.0.1:18032/> <folder>
using System;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

/// <summary>
/// Main sets the static folder before it starts listening, then serves one request at a time in an
/// endless loop: Traiter sends each POST body to Operation and each GET to a handler chosen by its
/// path, and any exception becomes a 500 response with its message. Operation takes the patient
/// from patientIns, else NIR_Assure, and loads his record with Lire. It then chooses a branch by
/// the operation attribute. Only the writing branches (authorisation, patient access, deposit,
/// change of a document) create the record through Ouvrir and save the whole XML file back, so a
/// read for an unknown patient leaves no file behind. Traiter turns every response code other than
/// DMPOk into HTTP status 500, with the reponse element still as its body.
/// </summary>
static class Program
{
    static string dossier;
    static readonly XNamespace hl7 = "urn:hl7-org:v3";
    const string Approuve = "urn:oasis:names:tc:ebxml-regrep:StatusType:Approved";
    const string Obsolete = "urn:oasis:names:tc:ebxml-regrep:StatusType:Deprecated";
    const string Archive = "urn:asip:ci-sis:2010:StatusType:Archived";
    // The OID of this server's document repository.
    const string Entrepot = "1.2.250.1.213.1.1.1.1";

    static void Main(string[] args)
    {
        dossier = args[1];
        Directory.CreateDirectory(dossier);
        var ecoute = new HttpListener();
        ecoute.Prefixes.Add(args[0]);
        ecoute.Start();
        while (true)
        {
            HttpListenerContext c = ecoute.GetContext();
            try { Traiter(c); }
            catch (Exception ex) { Console.Error.WriteLine(ex); Envoyer(c, 500, "text/plain", ex.Message); }
        }
    }

    static void Envoyer(HttpListenerContext c, int statut, string type, string texte)
    {
        Envoyer(c, statut, type, Encoding.UTF8.GetBytes(texte));
    }

    static void Envoyer(HttpListenerContext c, int statut, string type, byte[] corps)
    {
        c.Response.StatusCode = statut;
        c.Response.ContentType = type;
        c.Response.ContentLength64 = corps.Length;
        c.Response.OutputStream.Write(corps, 0, corps.Length);
        c.Response.Close();
    }

    static void Traiter(HttpListenerContext c)
    {
        string chemin = c.Request.Url.AbsolutePath;
        if (c.Request.HttpMethod == "POST")
        {
            XElement requete;
            using (var lecteur = new StreamReader(c.Request.InputStream, Encoding.UTF8))
                requete = XElement.Parse(lecteur.ReadToEnd());
            XElement reponse = Operation(requete);
            Envoyer(c, (string)reponse.Attribute("code") == "DMPOk" ? 200 : 500, "text/xml; charset=utf-8", reponse.ToString());
        }
        else if (chemin.EndsWith("/param-lps"))
            Envoyer(c, 200, "text/xml; charset=utf-8", File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "param-lps.xml")));
        else if (Regex.IsMatch(chemin, @"/AC/[\w-]+\.cer$"))
            Envoyer(c, 200, "application/pkix-cert", Certificat(Path.GetFileNameWithoutExtension(chemin)));
        else if (chemin.Contains("/acces-web/"))
            Envoyer(c, 200, "text/html; charset=utf-8", PageWeb(chemin.Substring(chemin.IndexOf("/acces-web/") + 11)));
        else
            Envoyer(c, 404, "text/plain", "inconnu : " + chemin);
    }

    // The authority's certificate, made at its first request.
    static byte[] Certificat(string nom)
    {
        string fichier = Path.Combine(dossier, "AC", nom + ".cer");
        if (!File.Exists(fichier))
        {
            Directory.CreateDirectory(Path.GetDirectoryName(fichier));
            var p = Process.Start(new ProcessStartInfo("openssl", "req -x509 -newkey rsa:2048 -nodes -keyout /dev/null -days 3650 -outform DER -subj \"/C=FR/O=ASIP-SANTE/OU=IGC-SANTE/CN=" + nom + "\" -out \"" + fichier + "\"") { UseShellExecute = false, RedirectStandardError = true });
            p.StandardError.ReadToEnd();
            p.WaitForExit();
        }
        return File.ReadAllBytes(fichier);
    }

    // The practitioners' web access: the page asked for, and for a patient his documents.
    static string PageWeb(string page)
    {
        string[] parties = page.Split('/');
        var html = new StringBuilder("<html><body><h1>DMP - " + WebUtility.HtmlEncode(parties.Length > 1 ? parties[1] : "") + "</h1>");
        XElement d = parties.Length > 2 ? Lire(parties[2]) : null;
        if (d != null)
        {
            html.Append("<p>" + WebUtility.HtmlEncode((string)d.Attribute("nom") + " " + (string)d.Attribute("prenom")) + "</p><ul>");
            foreach (XElement doc in d.Elements("document"))
                html.Append("<li>" + WebUtility.HtmlEncode((string)doc.Attribute("dateCreation") + " " + (string)doc.Attribute("nomDocument")) + "</li>");
            html.Append("</ul>");
        }
        return html.Append("</body></html>").ToString();
    }

    static string Champ(XElement requete, string nom)
    {
        return (string)requete.Elements("champ").FirstOrDefault(e => (string)e.Attribute("nom") == nom) ?? "";
    }

    static string Parametre(XElement requete, string nom)
    {
        return (string)requete.Elements("parametre").FirstOrDefault(e => (string)e.Attribute("nom") == nom) ?? "";
    }

    static XElement Reponse(string code, string libelle, params object[] contenu)
    {
        return new XElement("reponse", new XAttribute("code", code), new XAttribute("libelle", libelle), contenu);
    }

    static string Fichier(string patient)
    {
        return Path.Combine(dossier, patient + ".xml");
    }

    // The patient's record, null when it has not opened.
    static XElement Lire(string patient)
    {
        if (patient.Length == 0 || patient.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 || !File.Exists(Fichier(patient))) return null;
        return XElement.Load(Fichier(patient));
    }

    // The record, opened when absent, with the patient's identity as far as the call gives it.
    static XElement Ouvrir(string patient, XElement requete)
    {
        XElement d = Lire(patient) ?? new XElement("dossier", new XAttribute("ins", patient), new XAttribute("statut", "Actif"),
            new XAttribute("autorisation", "NonAutorise"), new XAttribute("medecinTraitant", "false"));
        foreach (string[] c in new[] { new[] { "nom", "nom_Usuel" }, new[] { "prenom", "prenom_Beneficiaire" }, new[] { "dateNaissance", "date_Naissance" } })
            if (Champ(requete, c[1]).Length > 0) d.SetAttributeValue(c[0], Champ(requete, c[1]));
        return d;
    }

    static string Maintenant()
    {
        return DateTime.UtcNow.ToString("yyyyMMddHHmmss");
    }

    static XElement Operation(XElement requete)
    {
        string operation = (string)requete.Attribute("operation");
        string patient = Champ(requete, "patientIns");
        if (patient.Length == 0) patient = Champ(requete, "NIR_Assure");
        XElement d = Lire(patient);
        switch (operation)
        {
            case "listePatients":
                string debut = Parametre(requete, "dateDebut");
                return Reponse("DMPOk", "",
                    Directory.GetFiles(dossier, "*.xml").Select(f => XElement.Load(f))
                        .Select(p => new { p, depot = p.Elements("document").Select(x => (string)x.Attribute("dateDepot")).DefaultIfEmpty("").Max() })
                        .Where(x => x.depot.Length > 0 && string.CompareOrdinal(x.depot, debut) >= 0)
                        .Select(x => new XElement("patient", x.p.Attribute("ins"), x.p.Attribute("nom"), x.p.Attribute("prenom"), x.p.Attribute("dateNaissance"), new XAttribute("dateDepot", x.depot))));
            case "consulterDMP":
                if (d == null) return Reponse("DMPOk", "", new XElement("dmp", new XAttribute("statut", "NonCree")));
                return Reponse("DMPOk", "", new XElement("dmp", d.Attribute("statut"), d.Attribute("autorisation"), d.Attribute("medecinTraitant")));
            case "rechercherPatient":
                return d == null ? Reponse("DMPPatientNotFound", "Aucun DMP pour ce patient") : Reponse("DMPOk", "");
            case "modifierAutorisation":
                d = Ouvrir(patient, requete);
                bool autorise = Parametre(requete, "action") == "autorisation";
                if (!bool.Parse(Parametre(requete, "seulementMedecinTraitant")))
                    d.SetAttributeValue("autorisation", autorise ? "Actif" : "Interdit");
                d.SetAttributeValue("medecinTraitant", autorise && bool.Parse(Parametre(requete, "medecinTraitant")) ? "true" : "false");
                d.Save(Fichier(patient));
                return Reponse("DMPOk", "");
            case "creerAccesPatient":
                d = Ouvrir(patient, requete);
                d.SetAttributeValue("accesPatient", Parametre(requete, "canal") + ":" + Parametre(requete, "adresse"));
                d.Save(Fichier(patient));
                return Reponse("DMPOk", "");
            case "deposerDocument":
                return Deposer(Ouvrir(patient, requete), patient, requete);
            case "rechercherDocuments":
                return Rechercher(d, requete);
            case "recupererDocument":
                XElement trouve = d?.Elements("document").FirstOrDefault(x => (string)x.Attribute("externalId") == Parametre(requete, "id"));
                if (trouve == null) return Reponse("DMPDocumentNotFound", "Document introuvable");
                return Reponse("DMPOk", "", new XElement("contenu", trouve.Value));
            case "modifierDocument":
                XElement document = d?.Elements("document").FirstOrDefault(x => (string)x.Attribute("uuid") == Parametre(requete, "uuid"));
                if (document == null) return Reponse("DMPDocumentNotFound", "Document introuvable");
                switch (Parametre(requete, "choix"))
                {
                    case "Archiver": case "ArchiverPatient": document.SetAttributeValue("status", Archive); break;
                    case "Desarchiver": case "DesarchiverPatient": document.SetAttributeValue("status", Approuve); break;
                    case "Deprecate": document.SetAttributeValue("status", Obsolete); break;
                    case "Supprimer": case "SupprimerPatient": document.Remove(); break;
                    // A change of metadata: the visibility and type the practitioner gave.
                    case "InconnuTypeChangeAttribut":
                        document.SetAttributeValue("visibilite", Champ(requete, "visibiliteDocument"));
                        document.SetAttributeValue("codeTypeDeDocument", Champ(requete, "codeTypeDocument"));
                        document.SetAttributeValue("classeDeDocument", Champ(requete, "classeDocument"));
                        break;
                    default: return Reponse("DMPChangementInconnu", "Changement inconnu : " + Parametre(requete, "choix"));
                }
                d.Save(Fichier(patient));
                return Reponse("DMPOk", "");
        }
        return Reponse("DMPOperationInconnue", "Opération inconnue : " + operation);
    }

    // Files the CDA document in the record; its metadata from the document and from the call.
    static XElement Deposer(XElement d, string patient, XElement requete)
    {
        string contenu = Parametre(requete, "document");
        XElement cda = XElement.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(contenu)));
        string idPatient = (string)cda.Element(hl7 + "recordTarget").Element(hl7 + "patientRole").Element(hl7 + "id").Attribute("extension");
        if (idPatient != patient) return Reponse("DMPPatientNotFound", "Le document ne concerne pas ce patient");
        XElement id = cda.Element(hl7 + "id");
        string uuid = "urn:uuid:" + Guid.NewGuid();
        string remplace = Parametre(requete, "uuidRemplace");
        foreach (XElement ancien in d.Elements("document").Where(x => remplace.Length > 0 && (string)x.Attribute("uuid") == remplace))
            ancien.SetAttributeValue("status", Obsolete);
        string quand = (string)cda.Element(hl7 + "effectiveTime").Attribute("value");
        d.Add(new XElement("document", new XAttribute("uuid", uuid), new XAttribute("lot", "urn:uuid:" + Guid.NewGuid()),
            new XAttribute("externalId", (string)id.Attribute("root") + "^" + (string)id.Attribute("extension")), new XAttribute("repositoryId", Entrepot),
            new XAttribute("oid", (string)id.Attribute("root")), new XAttribute("nomDocument", (string)cda.Element(hl7 + "title")),
            new XAttribute("commentaireDocument", Champ(requete, "commentaireDocument")), new XAttribute("codeTypeDeDocument", (string)cda.Element(hl7 + "code").Attribute("code")),
            new XAttribute("classeDeDocument", Champ(requete, "classeDocument")), new XAttribute("status", Approuve),
            new XAttribute("visibilite", Champ(requete, "visibiliteDocument")), new XAttribute("formatCode", Parametre(requete, "formatCode")),
            new XAttribute("dateCreation", DateTimeOffset.ParseExact(quand, "yyyyMMddHHmmsszzz", CultureInfo.InvariantCulture).UtcDateTime.ToString("yyyyMMddHHmmss")),
            new XAttribute("dateDepot", Maintenant()), contenu));
        d.Save(Fichier(patient));
        return Reponse("DMPOk", "", new XElement("valeur", new XAttribute("nom", "uuid"), uuid));
    }

    // The documents of the record by type, status and dates (of the document, or of its deposit),
    // or those of one deposit (parentDocument); ObjectRef gives only the deposits' references. A
    // patient who forbade access is reached only in emergency (break-glass).
    static XElement Rechercher(XElement d, XElement requete)
    {
        if (d == null) return Reponse("DMPPatientNotFound", "Aucun DMP pour ce patient");
        if ((string)d.Attribute("autorisation") == "Interdit" && Champ(requete, "purposeOfUseDMP") != "EMERGENCY")
            return Reponse("DMPAuthorizationNotFound", "Le patient a interdit l'accès à son DMP");
        string type = Parametre(requete, "typeDocument"), typeRecherche = Parametre(requete, "typeRecherche");
        string[] statuts = Parametre(requete, "statuts").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
        string debut = Parametre(requete, "dateDebut"), fin = Parametre(requete, "dateFin");
        var documents = d.Elements("document").Where(x =>
        {
            if (typeRecherche == "parentDocument") return (string)x.Attribute("lot") == Parametre(requete, "oid");
            string date = (string)x.Attribute(typeRecherche == "createdTime" ? "dateDepot" : "dateCreation");
            return (type.Length == 0 || (string)x.Attribute("codeTypeDeDocument") == type)
                && (statuts.Length == 0 || statuts.Contains((string)x.Attribute("status")))
                && string.CompareOrdinal(date, debut) >= 0 && (fin.Length == 0 || string.CompareOrdinal(date.Substring(0, fin.Length), fin) <= 0);
        });
        if (Parametre(requete, "retour") == "ObjectRef")
            return Reponse("DMPOk", "", documents.Select(x => new XElement("document", new XAttribute("uuid", (string)x.Attribute("lot")))));
        return Reponse("DMPOk", "", documents.Select(x => new XElement("document", x.Attributes().Where(a => a.Name != "lot" && a.Name != "dateDepot" && a.Name != "formatCode"))));
    }
}
