<?xml version="1.0" encoding="utf-8"?>
<!-- Rights (ADR) answer to HTML: the report, the beneficiary, the insured, the periods and the cover. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform" xmlns:a="urn:ir:se_info_adr" exclude-result-prefixes="a">
  <xsl:output method="html" encoding="utf-8" indent="yes" />
  <xsl:template match="/">
    <html>
      <head><meta charset="utf-8" /><title>Droits de l'assuré (ADR)</title></head>
      <body>
        <xsl:apply-templates select="*" />
      </body>
    </html>
  </xsl:template>
  <xsl:template match="/*">
    <h1>Droits de l'assuré (ADR)</h1>
    <p>Réponse du <xsl:value-of select="substring(a:DatedelaReponse, 1, 10)" />, date de référence <xsl:value-of select="substring(a:DatedeReference, 1, 10)" /></p>
    <p>Compte rendu : <b><xsl:value-of select="a:CompteRendu/a:CodeduDiagnostic" /></b> - <xsl:value-of select="a:CompteRendu/a:LibelleduDiagnostic" /></p>
    <xsl:apply-templates select="a:BeneficiaireDeSoins" />
  </xsl:template>
  <xsl:template match="a:BeneficiaireDeSoins">
    <h2>Bénéficiaire</h2>
    <table border="1">
      <tr><td>Nom</td><td><xsl:value-of select="a:NomdeFamille" /><xsl:text> </xsl:text><xsl:value-of select="a:NomUsuel" /></td></tr>
      <tr><td>Prénom</td><td><xsl:value-of select="a:Prenom" /></td></tr>
      <tr><td>Né(e) le</td><td><xsl:value-of select="a:DatedeNaissance" /></td></tr>
      <tr><td>NIR</td><td><xsl:value-of select="a:NIRcertifie/a:Num" /><xsl:text> </xsl:text><xsl:value-of select="a:NIRcertifie/a:Cle" /></td></tr>
      <tr><td>Rang / qualité</td><td><xsl:value-of select="a:SituationAdministrativeAMO/a:RangDeNaissance" /> / <xsl:value-of select="a:SituationAdministrativeAMO/a:CodeQualite" /></td></tr>
      <tr><td>Médecin traitant déclaré</td><td><xsl:value-of select="a:SituationAdministrativeAMO/a:CodeExistenceDeclarationdeMTt" /></td></tr>
    </table>
    <h2>Assuré</h2>
    <table border="1">
      <tr><td>NIR</td><td><xsl:value-of select="a:Assure/a:NIRassure/a:Num" /><xsl:text> </xsl:text><xsl:value-of select="a:Assure/a:NIRassure/a:Cle" /></td></tr>
      <tr><td>Organisme</td><td><xsl:value-of select="a:Assure/a:OrganismeAMO/a:CodeRegime" />.<xsl:value-of select="a:Assure/a:OrganismeAMO/a:CodeCaisseGestionnaire" />.<xsl:value-of select="a:Assure/a:OrganismeAMO/a:CodeCentreGestionnaire" /></td></tr>
    </table>
    <h2>Périodes de droits AMO</h2>
    <table border="1">
      <tr><th>Début</th><th>Fin</th></tr>
      <xsl:for-each select="a:PeriodesDroitsAMO">
        <tr><td><xsl:value-of select="substring(a:DatedeDebutdeDroitsAMO, 1, 10)" /></td><td><xsl:value-of select="substring(a:DatedeFindeDroitsAMO, 1, 10)" /></td></tr>
      </xsl:for-each>
    </table>
    <h2>Couverture</h2>
    <table border="1">
      <tr><th>Code situation</th><th>ALD</th><th>Début</th><th>Fin</th></tr>
      <xsl:for-each select="a:PeriodesDeCodeCouverture">
        <tr><td><xsl:value-of select="a:CodeSituation" /></td><td><xsl:value-of select="a:CodeALD" /></td><td><xsl:value-of select="substring(a:DatedeDebutdeCouverture, 1, 10)" /></td><td><xsl:value-of select="substring(a:DatedeFindeCouverture, 1, 10)" /></td></tr>
      </xsl:for-each>
    </table>
    <xsl:if test="a:OrganismeComplementaire">
      <h2>Couverture complémentaire</h2>
      <p>Organisme <xsl:value-of select="a:OrganismeComplementaire/a:ContratComplementaireEnGU/a:IdentifiantdeOrganismeComplementaire" />,
        du <xsl:value-of select="substring(a:OrganismeComplementaire/a:ContratComplementaireEnGU/a:PeriodesDeDroitsEnGU/a:DatedeDebutdesdroitsGU, 1, 10)" />
        au <xsl:value-of select="substring(a:OrganismeComplementaire/a:ContratComplementaireEnGU/a:PeriodesDeDroitsEnGU/a:DatedeFindesdroitsGU, 1, 10)" /></p>
    </xsl:if>
  </xsl:template>
</xsl:stylesheet>
