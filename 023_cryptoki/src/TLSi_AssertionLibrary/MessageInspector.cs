using System;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.Threading;
using System.Xml;
using System.Xml.Linq;

namespace TLSi_AssertionLibrary
{
    /// <summary>
    /// Ajoute aux requêtes d'un service l'en-tête WS-Security portant l'assertion PS et, si le
    /// service utilise la carte Vitale, l'assertion Vitale. L'heure de génération des
    /// assertions est fixée à sa création, avant que l'appelant ne construise ses contextes.
    /// </summary>
    public class MessageInspector : IEndpointBehavior, IClientMessageInspector
    {
        private const string wsseNs = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";

        private readonly AssertionFactory factory;
        private readonly bool useVitale;

        public MessageInspector(AssertionFactory factory, bool useVitale)
        {
            this.factory = factory;
            this.useVitale = useVitale;
            AssertionFactory.tempsGenerationAdr = DateTime.Now;
            AssertionFactory.tempsGenerationAdrUTC = AssertionFactory.tempsGenerationAdr.ToUniversalTime();
        }

        public object BeforeSendRequest(ref Message request, IClientChannel channel)
        {
            XElement securite = new XElement(XName.Get("Security", wsseNs), new XElement(factory.AssertionPS.Root));
            if (useVitale)
            {
                XDocument vitale = factory.AssertionVitale;
                if (vitale != null) securite.Add(new XElement(vitale.Root));
            }
            request.Headers.Add(new EnteteSecurite(securite));
            // Sous Mono, la requête HTTP reprend sur le contexte de synchronisation de l'appelant :
            // appelée depuis le fil des fenêtres, qui attend la réponse, elle ne la reçoit jamais
            // (« The operation has timed out »). La requête part sans ce contexte, rendu à la réponse.
            SynchronizationContext contexte = SynchronizationContext.Current;
            SynchronizationContext.SetSynchronizationContext(null);
            return contexte;
        }

        public void AfterReceiveReply(ref Message reply, object correlationState)
        {
            SynchronizationContext.SetSynchronizationContext((SynchronizationContext)correlationState);
        }

        public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
        {
            clientRuntime.MessageInspectors.Add(this);
        }

        public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters)
        {
        }

        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher)
        {
        }

        public void Validate(ServiceEndpoint endpoint)
        {
        }

        private class EnteteSecurite : MessageHeader
        {
            private readonly XElement contenu;

            public EnteteSecurite(XElement contenu)
            {
                this.contenu = contenu;
            }

            public override string Name { get { return contenu.Name.LocalName; } }
            public override string Namespace { get { return contenu.Name.NamespaceName; } }
            public override bool MustUnderstand { get { return true; } }

            protected override void OnWriteHeaderContents(XmlDictionaryWriter writer, MessageVersion messageVersion)
            {
                foreach (XElement e in contenu.Elements()) e.WriteTo(writer);
            }
        }
    }
}
