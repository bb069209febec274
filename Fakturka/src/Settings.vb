''' <summary>
''' Holds settings as a Hashtable of element name to text, loaded from and saved to an XML file
''' whose root holds one child element per setting. Assigning FileName, including in either
''' constructor, reloads Items from that file through LoadDOM and discards what Items held. The two
''' save methods write the same appSettings layout.
''' </summary>
Public Class Settings
	Private m_sFileName As String
	Private m_oItems As Hashtable

	Public Sub New()
		FileName = System.AppDomain.CurrentDomain.BaseDirectory & System.AppDomain.CurrentDomain.FriendlyName & ".cfg"
	End Sub

	Public Sub New(ByVal sFileName As String)
		FileName = sFileName
	End Sub

	Public Property FileName() As String
		Get
			Return m_sFileName
		End Get
		Set(ByVal value As String)
			m_sFileName = value
			' Because of this reload, set FileName before editing Items, or the edits are lost.
			LoadDOM()
		End Set
	End Property

	Public Property Items() As Hashtable
		Get
			Return m_oItems
		End Get
		Set(ByVal value As Hashtable)
			m_oItems = value
		End Set
	End Property

	Public Sub LoadReader()
		m_oItems = New Hashtable()

		Dim oReadXML As System.Xml.XmlTextReader
		Dim strElementName As String

		Try
			'Load the XML file (of whatever size)
			' and stream through it reading One node at a time
			oReadXML = New System.Xml.XmlTextReader(FileName)
			oReadXML.XmlResolver = Nothing

			Do While oReadXML.Read()
				Select Case oReadXML.NodeType
					Case System.Xml.XmlNodeType.Element

						'Skip app settings tag
						If oReadXML.Name <> "appSettings" Then
							' A repeated name makes Add throw; the empty Catch swallows it and the
							' load stops with the items read so far.
							m_oItems.Add(oReadXML.Name, Nothing)
							strElementName = oReadXML.Name
						End If
					Case System.Xml.XmlNodeType.Text
						' Text goes to the most recently opened element, so a setting without text
						' stays Nothing.
						m_oItems(strElementName) = oReadXML.Value
				End Select
			Loop
		Catch ex As Exception
		Finally
			oReadXML.Close()
			oReadXML = Nothing
		End Try
	End Sub

	Public Sub LoadDOM()
		m_oItems = New Hashtable()

		Dim oDoc As System.Xml.XmlDocument
		oDoc = New System.Xml.XmlDocument()
		oDoc.XmlResolver = Nothing

		Dim oNode As System.Xml.XmlElement

		Try
			' A missing or malformed file throws into the empty Catch, leaving Items empty.
			oDoc.Load(FileName)

			' Only element children of the root are read; non-element children are skipped
			' and a repeated name keeps the last value.
			For Each oChild As System.Xml.XmlNode In oDoc.DocumentElement.ChildNodes
				oNode = TryCast(oChild, System.Xml.XmlElement)
				If Not IsNothing(oNode) Then
					m_oItems(oNode.Name) = oNode.InnerText
				End If
			Next
		Catch ex As Exception
		Finally
			oDoc = Nothing
		End Try
	End Sub


	Public Sub SaveWriter()
		Dim oWriter As System.Xml.XmlTextWriter
		oWriter = New System.Xml.XmlTextWriter(m_sFileName, Nothing)
		oWriter.Formatting = System.Xml.Formatting.Indented

		oWriter.WriteStartElement("appSettings")

		Dim oNode As DictionaryEntry
		' Hashtable order is unspecified, so elements may be written in any order; CStr turns a
		' Nothing value into an empty string.
		For Each oNode In m_oItems
			oWriter.WriteElementString(CStr(oNode.Key), CStr(oNode.Value))
		Next

		oWriter.WriteEndElement()
		oWriter.Flush()
		oWriter.Close()
	End Sub


	Public Sub SaveDOM()
		Dim oDoc As New System.Xml.XmlDocument()

		Dim oRoot As System.Xml.XmlElement
		oRoot = oDoc.CreateElement("appSettings")

		oDoc.AppendChild(oRoot)

		Dim oNode As DictionaryEntry
		Dim oElem As System.Xml.XmlElement

		For Each oNode In m_oItems
			oElem = oDoc.CreateElement(CStr(oNode.Key))
			oElem.InnerText = CStr(oNode.Value)

			oRoot.AppendChild(oElem)
		Next

		oDoc.Save(m_sFileName)
	End Sub
End Class
