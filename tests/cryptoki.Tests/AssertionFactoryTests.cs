/*
 * Tests AssertionFactory's CPS card handling by steering it with environment variables. One test
 * checks that, with no card, signature setup returns false, the status is CPS_ABSENT and building
 * assertions throws. The other checks that a wrong code and then the right code move the status
 * from CPS_FALSE_CODE to CPS_INSERTED_CODE_OK.
 */
using System;
using System.IO;
using NUnit.Framework;
using TLSi_AssertionLibrary;

namespace cryptoki.Tests
{
    /// <summary>
    /// The CPS card is the stand-in of stubs/CpsPkcs11: no card unless CARTE_CPS names a
    /// PKCS#12 file (carte-cps-test.p12, code 1234).
    /// </summary>
    [TestFixture, NonParallelizable]
    public class AssertionFactoryTests
    {
        private const string LecteurCps = "Lecteur CPS";
        private const string LecteurVitale = "Lecteur Vitale";

        [SetUp]
        public void SansCarte()
        {
            // Environment variables are process-wide, which is why the fixture is
            // NonParallelizable, and resetting them here gives each test the no-card starting
            // state.
            Environment.SetEnvironmentVariable("LECTEUR_CPS", LecteurCps);
            Environment.SetEnvironmentVariable("CARTE_CPS", null);
        }

        [TearDown]
        public void RetirerCarte()
        {
            Environment.SetEnvironmentVariable("CARTE_CPS", null);
        }

        [Test]
        public void SansCpsLaSignatureEchoueSurLeCheminCarteAbsente()
        {
            var factory = new AssertionFactory();
            int compteur = 0;

            Assert.IsFalse(factory.initialize_cps_signature(LecteurCps, LecteurVitale, 1, 2, "1234"));
            Assert.AreEqual(AssertionFactory.CPS_Status.CPS_ABSENT, factory.CpsStatus());
            Assert.Throws<TLSi_AssertionLibrary.AssertionException>(() => factory.initialize_assertions(false, "899700000001", "", ref compteur,
                false, LecteurCps, LecteurVitale, 1, 2, AssertionFactory.CPS_Status.CpsStatusNotUsed));
        }

        [Test]
        public void UnCodeFauxPuisLeBonCode()
        {
            // Pointing CARTE_CPS at the PKCS#12 file in the test output directory makes a card
            // present for this test only, since teardown clears it.
            Environment.SetEnvironmentVariable("CARTE_CPS",
                Path.Combine(TestContext.CurrentContext.TestDirectory, "carte-cps-test.p12"));
            var factory = new AssertionFactory();

            factory.initialize_cps_signature(LecteurCps, LecteurVitale, 1, 2, "0000");
            Assert.AreEqual(AssertionFactory.CPS_Status.CPS_FALSE_CODE, factory.CpsStatus());

            // The same factory is reused, so this checks that a wrong code does not prevent a
            // later correct entry.
            factory.initialize_cps_signature(LecteurCps, LecteurVitale, 1, 2, "1234");
            Assert.AreEqual(AssertionFactory.CPS_Status.CPS_INSERTED_CODE_OK, factory.CpsStatus());
            factory.disposeSession();
        }
    }
}
