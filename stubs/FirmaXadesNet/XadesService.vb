' Stand-in for the FirmaXadesNet library: signs a document with an enveloped XAdES-BES
' signature through System.Security.Cryptography.Xml.
Imports System.Numerics
Imports <xmlns:xades="http://uri.etsi.org/01903/v1.3.2#">
Imports <xmlns:ds="http://www.w3.org/2000/09/xmldsig#">
Imports FirmaXadesNet.Signature
Imports FirmaXadesNet.Signature.Parameters

Public Class XadesService
    Private Const SignedPropertiesType As String = "http://uri.etsi.org/01903#SignedProperties"

    ''' <summary>
    ''' SignedXml finds Id attributes only in the document; the SignedProperties still sit in the
    ''' signature's Object when the signature is computed.
    ''' </summary>
    Private Class XadesSignedXml
        Inherits SignedXml
        Public SignedProperties As XmlElement

        Public Sub New(document As XmlDocument)
            MyBase.New(document)
        End Sub

        Public Overrides Function GetIdElement(document As XmlDocument, idValue As String) As XmlElement
            If SignedProperties.GetAttribute("Id") = idValue Then Return SignedProperties
            Return MyBase.GetIdElement(document, idValue)
        End Function
    End Class

    ''' <summary>
    ''' This stub never reads parameters.SignaturePackaging and always appends an enveloped
    ''' signature under the document's root element, whereas the FirmaXadesNet service chooses
    ''' enveloped, enveloping or detached packaging from that setting.
    ''' </summary>
    Public Function Sign(input As Stream, parameters As SignatureParameters) As SignatureDocument
        Dim document As New XmlDocument With {.PreserveWhitespace = True}
        document.Load(input)
        Dim certificate = parameters.Signer.Certificate
        Dim id = "Signature-" & Guid.NewGuid().ToString()

        ' Every element is prefixed and the reference uses exclusive canonicalization, so the
        ' digest is the same here and once the signature stands in the document.
        Dim serial = BigInteger.Parse("0" & certificate.SerialNumber, Globalization.NumberStyles.HexNumber)
        Dim properties = <xades:QualifyingProperties Target=<%= "#" & id %>>
                             <xades:SignedProperties Id=<%= id & "-SignedProperties" %>>
                                 <xades:SignedSignatureProperties>
                                     <xades:SigningTime><%= XmlConvert.ToString(Now, XmlDateTimeSerializationMode.Local) %></xades:SigningTime>
                                     <xades:SigningCertificate>
                                         <xades:Cert>
                                             <xades:CertDigest>
                                                 <ds:DigestMethod Algorithm=<%= SignedXml.XmlDsigSHA256Url %>/>
                                                 <ds:DigestValue><%= Convert.ToBase64String(Security.Cryptography.SHA256.Create().ComputeHash(certificate.RawData)) %></ds:DigestValue>
                                             </xades:CertDigest>
                                             <xades:IssuerSerial>
                                                 <ds:X509IssuerName><%= certificate.Issuer %></ds:X509IssuerName>
                                                 <ds:X509SerialNumber><%= serial.ToString() %></ds:X509SerialNumber>
                                             </xades:IssuerSerial>
                                         </xades:Cert>
                                     </xades:SigningCertificate>
                                 </xades:SignedSignatureProperties>
                             </xades:SignedProperties>
                         </xades:QualifyingProperties>
        Dim data As New XmlDocument With {.PreserveWhitespace = True}
        data.LoadXml(properties.ToString(Linq.SaveOptions.DisableFormatting))

        Dim signed As New XadesSignedXml(document) With {.SigningKey = certificate.GetRSAPrivateKey()}
        signed.SignedProperties = CType(data.DocumentElement.FirstChild, XmlElement)
        signed.Signature.Id = id
        signed.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA256Url

        Dim whole As New Reference("") With {.DigestMethod = SignedXml.XmlDsigSHA256Url}
        whole.AddTransform(New XmlDsigEnvelopedSignatureTransform())
        signed.AddReference(whole)
        Dim signedProperties As New Reference("#" & signed.SignedProperties.GetAttribute("Id")) With {.DigestMethod = SignedXml.XmlDsigSHA256Url, .Type = SignedPropertiesType}
        signedProperties.AddTransform(New XmlDsigExcC14NTransform())
        signed.AddReference(signedProperties)

        signed.KeyInfo.AddClause(New KeyInfoX509Data(certificate))
        signed.AddObject(New DataObject With {.Data = data.ChildNodes})
        signed.ComputeSignature()
        document.DocumentElement.AppendChild(document.ImportNode(signed.GetXml(), True))
        Return New SignatureDocument(document)
    End Function
End Class
