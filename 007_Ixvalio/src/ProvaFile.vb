' Loads licence data from a binary file into a module-level field, using a custom serialization
' binder that maps type names and rejects any type not reachable from the licence structure.
' caricaLicenza opens the file and deserializes it through VersionToVersion. The allowed set of
' types is built once, when the binder class is first used, by walking the serializable fields of
' the licence type.
Imports System.IO
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization

Module ProvaFile
    Dim str_lic As Dichiarazioni.dati_licenza
    Dim data As Date
    Dim serie As String
    Dim tipo As String
    Dim volume As String
    Dim commentoAttivo As String
    Sub caricaLicenza()
        Dim vFileStream As FileStream
        ' FileMode.Open requires the file to exist; otherwise the exception propagates to the
        ' caller.
        vFileStream = New FileStream(Dichiarazioni.nome_file_licenza, FileMode.Open)
        Dim vBinaryFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        ' The binder must be assigned before Deserialize so that every type name in the stream
        ' goes through BindToType.
        vBinaryFormatter.Binder = New VersionToVersion
        str_lic = DirectCast(vBinaryFormatter.Deserialize(vFileStream), Dichiarazioni.dati_licenza)
        vFileStream.Close()

    End Sub
    'Versione da modificare ogni volta che viene aggiornata in modo che almeno possegga i riferimenti della risocurce della versione precedent
    Public NotInheritable Class VersionToVersion
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Shared and read-only, so the walk runs once per application domain, at type
        ''' initialization.
        ''' </summary>
        Private Shared ReadOnly tipiLicenza As HashSet(Of Type) = RaccogliTipi(GetType(Dichiarazioni.dati_licenza))

        Private Shared Function RaccogliTipi(ByVal radice As Type) As HashSet(Of Type)
            Dim tipi As New HashSet(Of Type)
            Dim daVisitare As New Stack(Of Type)
            daVisitare.Push(radice)
            While daVisitare.Count > 0
                Dim t As Type = daVisitare.Pop()
                ' HashSet.Add returning False marks a type already visited, so self-referencing or
                ' cyclic field types still end the walk; for example, List(Of String) adds itself,
                ' then String.
                If t Is Nothing OrElse Not tipi.Add(t) Then Continue While
                If t.HasElementType Then daVisitare.Push(t.GetElementType())
                If t.IsGenericType Then
                    For Each argomento As Type In t.GetGenericArguments()
                        daVisitare.Push(argomento)
                    Next
                End If
                Dim livello As Type = t
                While livello IsNot Nothing
                    ' DeclaredOnly combined with the BaseType loop also picks up private fields
                    ' declared in base classes, which a single GetFields call would not return.
                    For Each campo As FieldInfo In livello.GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                        ' NonSerialized fields never appear in the stream, so their types are not
                        ' allowed.
                        If Not campo.IsNotSerialized Then daVisitare.Push(campo.FieldType)
                    Next
                    livello = livello.BaseType
                End While
            End While
            Return tipi
        End Function

        Private Shared Function Consentito(ByVal tipo As Type, ByVal typeName As String) As Type
            ' Nothing here means Type.GetType could not resolve the name.
            If tipo Is Nothing OrElse Not tipiLicenza.Contains(tipo) Then
                Throw New SerializationException("Unexpected type in licence data: " & typeName)
            End If
            Return tipo
        End Function

        Public Overrides Function BindToType(ByVal assemblyName As String,
                                             ByVal typeName As String) As System.Type
            Dim typeToDeserialize As System.Type = Nothing

            ' For streams written by that exact assembly, the embedded old assembly name inside
            ' the type name is rewritten to the executing assembly's full name, which matters for
            ' generic type names that embed assembly names.
            If assemblyName = "Melmeno 2007, Version=1.4.3540.19721, Culture=neutral, PublicKeyToken=f7edb203e97cd2c2" Then

                ' To use a different type from the same assembly, 
                '  change the type name.
                typeName = typeName.Replace("Collegamenti, Version=1.0.0.0, Culture=neutral, PublicKeyToken=null", System.Reflection.Assembly.GetExecutingAssembly().FullName)

                ' The following line of code returns the type.
                typeToDeserialize = Type.GetType(String.Format("{0},{1}",
                                                                   typeName, assemblyName))
                Return Consentito(typeToDeserialize, typeName)

            End If

            ' Any other assembly resolves unchanged but is still checked against the allowed set.
            typeToDeserialize = Type.GetType(String.Format("{0}, {1}", typeName, assemblyName))
            Return Consentito(typeToDeserialize, typeName)
        End Function
    End Class
End Module
