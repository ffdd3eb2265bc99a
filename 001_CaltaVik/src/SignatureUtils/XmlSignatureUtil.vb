' Creates and checks enveloping XML signatures with RSA keys, and writes RSA keys out as XML
' documents. Sign wraps the input document's nodes in a signature Object with the given Id,
' references it as "#Id" and signs it. It returns a new document whose root is the Signature
' element. CheckSignature loads the first Signature element it finds and verifies it with the
' given public key. GenerateKeypair fills an args object: first the private key XML in KeyparDoc,
' then the public XML of the same key in PublickeyDoc.
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.Xml

Namespace SignatureUtils
    Public Class XmlSignatureUtil

        ''' <summary>
        ''' The private constructor leaves only the shared members to use.
        ''' </summary>
        Private Sub New()

        End Sub

        ''' <summary>
        ''' Keeps whitespace by default.
        ''' </summary>
        Public Shared Function [Sign](ByVal doc As XmlDocument, ByVal key As RSA, ByVal dataObjectId As String) As XmlDocument
            Return [Sign](doc, key, dataObjectId, True)
        End Function

        Public Shared Function [Sign](ByVal doc As XmlDocument, ByVal key As RSA, ByVal dataObjectId As String, ByVal preserveWhitespace As Boolean) As XmlDocument
            ' No document is passed to SignedXml; the content goes in as an Object, so the
            ' signature wraps the data.
            Dim sgndXml As New SignedXml
            sgndXml.SigningKey = key
            Dim dobj As New DataObject
            ' The XPath node set leaves out an <?xml?> declaration, which cannot go inside Object.
            dobj.Data = doc.SelectNodes("/node()")
            dobj.Id = dataObjectId
            sgndXml.AddObject(dobj)

            Dim refr As New Reference
            ' Must match the Object Id set above, or the reference finds nothing to digest.
            refr.Uri = "#" & dataObjectId
            sgndXml.AddReference(refr)

            sgndXml.ComputeSignature()

            Dim sgnt As XmlElement = sgndXml.GetXml()
            Dim sgndDocStr As String = sgnt.OuterXml

            Dim sgndDoc As New XmlDocument
            ' Set before LoadXml, so the signed data keeps the whitespace its digest covers.
            sgndDoc.PreserveWhitespace = preserveWhitespace
            sgndDoc.LoadXml(sgndDocStr)

            Return sgndDoc

        End Function

        Public Shared Function CheckSignature(ByVal signedDoc As XmlDocument, ByVal publicKey As RSA) As Boolean
            Dim vSgndXml As New SignedXml
            Dim keyInfo As New KeyInfo
            ' Attaches the public key as KeyInfo; verification then uses the key passed to
            ' CheckSignature.
            keyInfo.AddClause(New RSAKeyValue(publicKey))
            vSgndXml.KeyInfo = keyInfo
            ' Looks up elements by the name "Signature" and uses the first match.
            Dim xnl As XmlNodeList = signedDoc.GetElementsByTagName("Signature")
            vSgndXml.LoadXml(CType(xnl(0), XmlElement))
            Return vSgndXml.CheckSignature(publicKey)

        End Function

    End Class

    Public Class XmlDSKeyGeneratorArgs
        Public Property Key() As RSA = Nothing
        Public Property IncludePrivateMembers() As Boolean = True
        Public Property KeyparDoc() As XmlDocument = New XmlDocument
        Public Property PublickeyDoc() As XmlDocument = New XmlDocument

    End Class


    Public Class XmlDSKeyGenerator

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Creates a key only when none is set, so a second call reuses the same key.
        ''' </summary>
        Private Shared Sub GenerateKey(ByVal args As XmlDSKeyGeneratorArgs)

            If args.Key Is Nothing Then
                args.Key = RSA.Create()
            End If

            ' Generate the XML key
            Dim sKeyInfo As String = args.Key.ToXmlString(args.IncludePrivateMembers)

            ' Write it to the correct document
            If args.IncludePrivateMembers Then
                args.KeyparDoc.LoadXml(sKeyInfo)
            Else
                args.PublickeyDoc.LoadXml(sKeyInfo)
            End If

        End Sub

        Public Shared Sub GenerateKeypair(ByVal args As XmlDSKeyGeneratorArgs)
            ' Generate the private key
            GenerateKey(args)
            ' Reuse the key bits to generate the public key
            args.IncludePrivateMembers = False
            GenerateKey(args)
        End Sub

    End Class
End Namespace
