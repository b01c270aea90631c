' Makes MIME content-type data serializable: a ContentType is copied field by field into
' SerializeableContentType, its parameters go into a SerializeableCollection, and GetContentType
' rebuilds a new ContentType from the stored values. Callers must convert with
' GetSerializeableContentType before serializing and call GetContentType afterwards to get a
' usable object back.
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Runtime.CompilerServices
<Serializable()>
Friend Class SerializeableContentType
	Private Boundary As String
	Private CharSet As String
	Private MediaType As String

	Private Name As String
	Private Parameters As SerializeableCollection
	Sub New()

	End Sub
	Friend Shared Function GetSerializeableContentType(ct As ContentType) As SerializeableContentType

		If ct Is Nothing Then Return Nothing
		' Each field is read through the ContentType properties, so a null input yields Nothing
		' rather than an empty copy.
		Dim sct As New SerializeableContentType
		sct.Boundary = ct.Boundary
		sct.CharSet = ct.CharSet
		sct.MediaType = ct.MediaType
		sct.Name = ct.Name
		' ContentType.Parameters is a StringDictionary, so the StringDictionary overload is the
		' one used here.
		sct.Parameters = SerializeableCollection.GetSerializeableCollection(ct.Parameters)
		Return sct
	End Function

	Friend Function GetContentType() As ContentType
		Dim ct As New ContentType
		ct.Boundary = Me.Boundary
		ct.CharSet = Me.CharSet
		ct.MediaType = Me.MediaType
		ct.Name = Me.Name
		' Setting Boundary, CharSet and Name above already places those keys in ct.Parameters,
		' which is why the dictionary overload overwrites existing keys instead of adding them.
		Me.Parameters.SetColletion(ct.Parameters)
		Return ct
	End Function


End Class
<Serializable()>
Friend Class SerializeableCollection
	''' <summary>
	''' StringDictionary stores keys in lower case, so the key casing of the source is not kept.
	''' </summary>
	Private Collection As New Specialized.StringDictionary

	Friend Sub New()

	End Sub

	Friend Shared Function GetSerializeableCollection(col As Specialized.NameValueCollection) As SerializeableCollection
		If col Is Nothing Then Return Nothing
		Dim scol As New SerializeableCollection
		For Each key As String In col.Keys
			scol.Collection.Add(key, col(key))
		Next
		Return scol
	End Function


	Friend Shared Function GetSerializeableCollection(col As Specialized.StringDictionary) As SerializeableCollection
		If col Is Nothing Then Return Nothing
		Dim scol As New SerializeableCollection
		For Each key As String In col.Keys
			scol.Collection.Add(key, col(key))
		Next
		Return scol
	End Function

	Friend Sub SetColletion(scol As Specialized.NameValueCollection)

		For Each key As String In Collection.Keys
			' NameValueCollection.Add appends to an existing key, so a key already present ends up
			' with both values joined.
			scol.Add(key, Collection(key))
		Next
	End Sub
	Friend Sub SetColletion(scol As Specialized.StringDictionary)

		For Each key As String In Collection.Keys

			' Add on an existing key throws, so present keys are replaced and only new keys are
			' added.
			If scol.ContainsKey(key) Then
				scol(key) = Collection(key)
			Else
				scol.Add(key, Collection(key))
			End If

		Next

	End Sub
End Class
