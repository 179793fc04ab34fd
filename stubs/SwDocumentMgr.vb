' Stand-in for the SolidWorks Document Manager API (SolidWorks.Interop.swdocumentmgr): reads and writes documents kept as small UTF-8 key=value text files.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace SolidWorks.Interop.swdocumentmgr

    Public Enum SwDmDocumentType
        swDmDocumentUnknown = 0
        swDmDocumentPart = 1
        swDmDocumentAssembly = 2
        swDmDocumentDrawing = 3
    End Enum

    Public Enum SwDmDocumentOpenError
        swDmDocumentOpenErrorNone = 0
        swDmDocumentOpenErrorFail = 1
        swDmDocumentOpenErrorFileNotFound = 2
    End Enum

    Public Enum SwDmCustomInfoType
        swDmCustomInfoUnknown = 0
        swDmCustomInfoText = 1
    End Enum

    Public Enum SwDmPreviewError
        swDmPreviewErrorNone = 0
    End Enum

    ''' <summary>
    ''' Empty here. The real search option carries the folders and flags used to look for referenced
    ''' files, and this stub has none of them.
    ''' </summary>
    Public Class SwDMSearchOption
    End Class

    Public Class SwDMCustomPropertiesMgr
    End Class

    <ComVisible(True), ProgId("SwDocumentMgr.SwDMClassFactory")>
    Public Class SwDMClassFactory
        ' The key is the vendor's licence key for its library; it is taken as given.
        Public Function GetApplication(ByVal licenseKey As String) As SwDMApplication4
            ' Any key, even an empty one, yields an application here. The real class factory gives
            ' Nothing for a key it does not accept.
            Return New SwDMApplication4()
        End Function
    End Class

    Public Class SwDMApplication
        ' The document type follows from the file extension; the docType argument is not checked.
        Public Function GetDocument(ByVal fullPathName As String, ByVal docType As SwDmDocumentType,
                                    ByVal openReadOnly As Boolean, ByRef result As SwDmDocumentOpenError) As SwDMDocument18
            ' Only text files in this stub's key=value layout open here. A SolidWorks file in its
            ' real format would normally fail with swDmDocumentOpenErrorFail. The read-only flag
            ' only stops Save.
            If fullPathName = "" OrElse Not File.Exists(fullPathName) Then
                result = SwDmDocumentOpenError.swDmDocumentOpenErrorFileNotFound
                Return Nothing
            End If
            Dim doc = SwDMDocument18.Load(fullPathName, openReadOnly)
            result = If(doc Is Nothing, SwDmDocumentOpenError.swDmDocumentOpenErrorFail, SwDmDocumentOpenError.swDmDocumentOpenErrorNone)
            Return doc
        End Function

        Public Function GetSearchOptionObject() As SwDMSearchOption
            Return New SwDMSearchOption()
        End Function
    End Class

    Public Class SwDMApplication4
        Inherits SwDMApplication
    End Class

    Public Class SwDMDocument18
        Private ReadOnly filePath As String
        Private ReadOnly openReadOnly As Boolean
        Private ReadOnly hasBom As Boolean
        Private ReadOnly lineEnd As String
        Private ReadOnly lines As List(Of String)

        Private Sub New(p As String, ro As Boolean, bom As Boolean, nl As String, ls As List(Of String))
            filePath = p : openReadOnly = ro : hasBom = bom : lineEnd = nl : lines = ls
        End Sub

        ' Nothing when the extension is not .SLDPRT/.SLDASM/.SLDDRW or there is no [Document] section.
        Friend Shared Function Load(p As String, ro As Boolean) As SwDMDocument18
            Dim u = p.ToUpperInvariant()
            If Not (u.EndsWith(".SLDPRT") OrElse u.EndsWith(".SLDASM") OrElse u.EndsWith(".SLDDRW")) Then Return Nothing
            Dim bytes = File.ReadAllBytes(p)
            Dim bom = bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF
            Dim skip = If(bom, 3, 0)
            Dim text = New UTF8Encoding(False).GetString(bytes, skip, bytes.Length - skip)
            Dim ls = text.Split(ChrW(10)).Select(Function(l) l.TrimEnd(ChrW(13))).ToList()
            If Not ls.Any(Function(l) Same(HeaderOf(l), "Document")) Then Return Nothing
            Return New SwDMDocument18(p, ro, bom, If(text.Contains(vbCrLf), vbCrLf, vbLf), ls)
        End Function

        ' ---- public members ----

        Public Function GetVersion() As Integer
            Dim v As Integer
            ' The number comes from the Version key and is 0 when that key is missing or is not a
            ' whole number.
            Integer.TryParse(PropValue("Document", "Version"), v)
            Return v
        End Function

        Public ReadOnly Property ConfigurationManager As SwDMConfigurationMgr
            Get
                Return New SwDMConfigurationMgr(Me)
            End Get
        End Property

        ' Document order: names, types, linkedTo, values.
        Public Sub GetAllCustomPropertyNamesAndValues(ByRef names As Object, ByRef types As Object, ByRef linkedTo As Object, ByRef values As Object)
            PropArrays("Properties", names, types, linkedTo, values)
        End Sub

        Public Function AddCustomProperty(ByVal fieldName As String, ByVal type As SwDmCustomInfoType, ByVal value As String) As Boolean
            ' The type argument is ignored and the value is stored as text. The real API keeps
            ' number, date and yes-or-no properties with their own type.
            Return AddProp("Properties", fieldName, value)
        End Function

        Public Function SetCustomProperty(ByVal fieldName As String, ByVal value As String) As Boolean
            Return SetProp("Properties", fieldName, value)
        End Function

        ' 0 when written; 1 for a document opened read-only (nothing written).
        Public Function Save() As Integer
            If openReadOnly Then Return 1
            Dim body = New UTF8Encoding(False).GetBytes(String.Join(lineEnd, lines))
            If hasBom Then body = New Byte() {&HEF, &HBB, &HBF}.Concat(body).ToArray()
            File.WriteAllBytes(filePath, body)
            Return 0
        End Function

        ' The file was read whole in GetDocument, so nothing is held open.
        Public Sub CloseDoc()
        End Sub

        Public Function GetCutListItems2() As Object
            Dim ns = SectionNames("CutList")
            If ns.Count = 0 Then Return Nothing
            Return ns.Select(Function(n) CObj(New SwDMCutListItem2(Me, n))).ToArray()
        End Function

        ' Returns the distinct referenced paths (String()) over all [References:*] sections, or Nothing.
        ' Out: the referenced configuration (String()), virtual flags and missing-file flags (Boolean()).
        Public Function GetAllExternalReferences4(ByVal searchOption As SwDMSearchOption, ByRef configurations As Object,
                                                  ByRef isVirtual As Object, ByRef isBroken As Object) As Object
            Dim refs As New List(Of String())
            ' searchOption is ignored. Each path is reported as written in the file and is counted
            ' broken only when no file exists at that exact path, with no search of other folders.
            For Each r In RefParts(Nothing)
                If Not refs.Any(Function(x) Same(x(0), r(0))) Then refs.Add(r)
            Next
            If refs.Count = 0 Then
                configurations = Nothing : isVirtual = Nothing : isBroken = Nothing
                Return Nothing
            End If
            configurations = refs.Select(Function(r) r(1)).ToArray()
            isVirtual = refs.Select(Function(r) r(3) = "1").ToArray()
            isBroken = refs.Select(Function(r) Not File.Exists(r(0))).ToArray()
            Return refs.Select(Function(r) r(0)).ToArray()
        End Function

        ' Repoints every reference line (all configurations) whose path equals oldPath, ignoring case.
        Public Function ReplaceReference(ByVal oldPath As String, ByVal newPath As String) As Boolean
            Dim done = False
            For Each i In RefLineIndexes(Nothing)
                Dim parts = lines(i).Split("|"c)
                If Same(parts(0), oldPath) Then
                    parts(0) = newPath
                    lines(i) = String.Join("|", parts)
                    done = True
                End If
            Next
            Return done
        End Function

        ' The text format holds no picture, so a blank white placeholder is returned.
        Public Function GetPreviewBitmap(ByRef result As SwDmPreviewError) As Object
            Dim bmp As New System.Drawing.Bitmap(64, 64)
            Using g = System.Drawing.Graphics.FromImage(bmp)
                g.Clear(System.Drawing.Color.White)
            End Using
            result = SwDmPreviewError.swDmPreviewErrorNone
            Return bmp
        End Function

        ' ---- helpers shared with configurations, cut-list items and the configuration manager ----

        Friend Shared Function Same(a As String, b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function HeaderOf(line As String) As String
            Dim t = line.Trim()
            If t.Length >= 2 AndAlso t.StartsWith("[") AndAlso t.EndsWith("]") Then Return t.Substring(1, t.Length - 2)
            Return Nothing
        End Function

        ' first = header line, last = index after the section's last line.
        Private Function FindSection(section As String, ByRef first As Integer, ByRef last As Integer) As Boolean
            first = -1
            For i = 0 To lines.Count - 1
                Dim h = HeaderOf(lines(i))
                If h Is Nothing Then Continue For
                If first >= 0 Then last = i : Return True
                If Same(h, section) Then first = i
            Next
            last = lines.Count
            Return first >= 0
        End Function

        ' Names of the sections "[kind:NAME]" in file order.
        Friend Function SectionNames(kind As String) As List(Of String)
            Dim res As New List(Of String)
            For Each l In lines
                Dim h = HeaderOf(l)
                If h IsNot Nothing AndAlso h.StartsWith(kind & ":", StringComparison.OrdinalIgnoreCase) Then res.Add(h.Substring(kind.Length + 1))
            Next
            Return res
        End Function

        Private Function KeyIndex(first As Integer, last As Integer, key As String) As Integer
            For i = first + 1 To last - 1
                Dim k = lines(i).IndexOf("="c)
                If k > 0 AndAlso Same(lines(i).Substring(0, k), key) Then Return i
            Next
            Return -1
        End Function

        ' key=value pairs of a section, as {key, value}.
        Friend Function Pairs(section As String) As List(Of String())
            Dim res As New List(Of String()), first, last As Integer
            If FindSection(section, first, last) Then
                For i = first + 1 To last - 1
                    Dim k = lines(i).IndexOf("="c)
                    If k > 0 Then res.Add({lines(i).Substring(0, k), lines(i).Substring(k + 1)})
                Next
            End If
            Return res
        End Function

        Friend Function PropValue(section As String, key As String) As String
            Dim p = Pairs(section).FirstOrDefault(Function(x) Same(x(0), key))
            Return If(p Is Nothing, Nothing, p(1))
        End Function

        ' Every property is stored as text, so linkedTo and values hold the same text.
        Friend Sub PropArrays(section As String, ByRef names As Object, ByRef types As Object, ByRef linkedTo As Object, ByRef values As Object)
            Dim ps = Pairs(section)
            If ps.Count = 0 Then
                names = Nothing : types = Nothing : linkedTo = Nothing : values = Nothing
                Return
            End If
            names = ps.Select(Function(p) p(0)).ToArray()
            ' Every type is reported as swDmCustomInfoText here, even for values that look like
            ' numbers or dates. The real API reports each property's own type.
            types = ps.Select(Function(p) CObj(SwDmCustomInfoType.swDmCustomInfoText)).ToArray()
            linkedTo = ps.Select(Function(p) p(1)).ToArray()
            values = ps.Select(Function(p) p(1)).ToArray()
        End Sub

        ' Adds key=value after the section's last non-blank line (the section is appended if missing).
        ' False when the property already exists.
        Friend Function AddProp(section As String, key As String, value As String) As Boolean
            Dim first, last As Integer
            Dim newLines As New List(Of String)
            Dim at As Integer
            If FindSection(section, first, last) Then
                If KeyIndex(first, last, key) >= 0 Then Return False
                at = first + 1
            Else
                first = -1 : last = lines.Count : at = 0
                newLines.Add("[" & section & "]")
            End If
            For i = first + 1 To last - 1
                If lines(i).Trim() <> "" Then at = i + 1
            Next
            newLines.Add(key & "=" & value)
            lines.InsertRange(at, newLines)
            Return True
        End Function

        ' False when the property does not exist.
        Friend Function SetProp(section As String, key As String, value As String) As Boolean
            Dim first, last As Integer
            If Not FindSection(section, first, last) Then Return False
            Dim i = KeyIndex(first, last, key)
            If i < 0 Then Return False
            lines(i) = lines(i).Substring(0, lines(i).IndexOf("="c) + 1) & value
            Return True
        End Function

        Friend Function DeleteProp(section As String, key As String) As Boolean
            Dim first, last As Integer
            If Not FindSection(section, first, last) Then Return False
            Dim i = KeyIndex(first, last, key)
            If i < 0 Then Return False
            lines.RemoveAt(i)
            Return True
        End Function

        Friend Function ActiveConfigurationName() As String
            Dim a = PropValue("Document", "ActiveConfiguration")
            If a <> "" Then Return a
            Return If(SectionNames("Configuration").FirstOrDefault(), "")
        End Function

        ' Non-blank lines of the [References:configName] sections (all of them when configName is Nothing).
        Private Function RefLineIndexes(configName As String) As List(Of Integer)
            Dim res As New List(Of Integer), inRefs = False
            For i = 0 To lines.Count - 1
                Dim h = HeaderOf(lines(i))
                If h IsNot Nothing Then
                    inRefs = h.StartsWith("References:", StringComparison.OrdinalIgnoreCase) AndAlso
                             (configName Is Nothing OrElse Same(h.Substring(11), configName))
                ElseIf inRefs AndAlso lines(i).Trim() <> "" Then
                    res.Add(i)
                End If
            Next
            Return res
        End Function

        ' Each reference as {path, referenced configuration, suppressed "0"/"1", virtual "0"/"1"}.
        Friend Function RefParts(configName As String) As List(Of String())
            Dim res As New List(Of String())
            For Each i In RefLineIndexes(configName)
                Dim p = lines(i).Split("|"c)
                Dim r(3) As String
                For k = 0 To 3
                    r(k) = If(k < p.Length, p(k).Trim(), "")
                Next
                res.Add(r)
            Next
            Return res
        End Function
    End Class

    Public Class SwDMConfigurationMgr
        Private ReadOnly doc As SwDMDocument18

        Friend Sub New(d As SwDMDocument18)
            doc = d
        End Sub

        Public Function GetActiveConfigurationName() As String
            Return doc.ActiveConfigurationName()
        End Function

        Public Function GetConfigurationNames() As String()
            Dim ns = doc.SectionNames("Configuration")
            Return If(ns.Count = 0, Nothing, ns.ToArray())
        End Function

        Public Function GetConfigurationByName(ByVal configName As String) As SwDMConfiguration14
            For Each n In doc.SectionNames("Configuration")
                If SwDMDocument18.Same(n, configName) Then Return New SwDMConfiguration14(doc, n)
            Next
            Return Nothing
        End Function
    End Class

    Public Interface ISwDMConfiguration14
        Sub GetReferencesInformation2(ByRef paths As String(), ByRef configurations As String(), ByRef suppressed As Boolean(), ByRef isVirtual As Boolean())
        Function GetComponents() As Object
    End Interface

    Public Class SwDMConfiguration14
        Implements ISwDMConfiguration14
        Private ReadOnly doc As SwDMDocument18
        Private ReadOnly cfgName As String

        Friend Sub New(d As SwDMDocument18, n As String)
            doc = d : cfgName = n
        End Sub

        ' Configuration order: names, types, values, linkedTo.
        Public Sub GetAllCustomPropertyNamesAndValues(ByRef names As Object, ByRef types As Object, ByRef values As Object, ByRef linkedTo As Object)
            doc.PropArrays("Configuration:" & cfgName, names, types, linkedTo, values)
        End Sub

        Public Function AddCustomProperty(ByVal fieldName As String, ByVal type As SwDmCustomInfoType, ByVal value As String) As Boolean
            ' As on the document, the type argument is ignored and the value is stored as text.
            Return doc.AddProp("Configuration:" & cfgName, fieldName, value)
        End Function

        Public Function SetCustomProperty(ByVal fieldName As String, ByVal value As String) As Boolean
            Return doc.SetProp("Configuration:" & cfgName, fieldName, value)
        End Function

        ' One entry per component line of [References:NAME]; all four arrays Nothing when there is none.
        Public Sub GetReferencesInformation2(ByRef paths As String(), ByRef configurations As String(), ByRef suppressed As Boolean(), ByRef isVirtual As Boolean()) Implements ISwDMConfiguration14.GetReferencesInformation2
            Dim rs = doc.RefParts(cfgName)
            If rs.Count = 0 Then
                paths = Nothing : configurations = Nothing : suppressed = Nothing : isVirtual = Nothing
                Return
            End If
            paths = rs.Select(Function(r) r(0)).ToArray()
            configurations = rs.Select(Function(r) r(1)).ToArray()
            suppressed = rs.Select(Function(r) r(2) = "1").ToArray()
            isVirtual = rs.Select(Function(r) r(3) = "1").ToArray()
        End Sub

        ' Object() of SwDMComponent7, or Nothing without components.
        Public Function GetComponents() As Object Implements ISwDMConfiguration14.GetComponents
            Dim rs = doc.RefParts(cfgName)
            If rs.Count = 0 Then Return Nothing
            Return rs.Select(Function(r) CObj(New SwDMComponent7(r))).ToArray()
        End Function
    End Class

    Public Interface ISwDMComponent7
        ReadOnly Property PathName As String
        ReadOnly Property ConfigurationName As String
        ReadOnly Property IsVirtual As Boolean
        ReadOnly Property ExcludeFromBOM As Boolean
        Function IsSuppressed() As Boolean
        Function IsEnvelope() As Boolean
        Function IsHidden() As Boolean
    End Interface

    ' The text format records only path, configuration, suppressed and virtual; the other flags are False.
    Public Class SwDMComponent7
        Implements ISwDMComponent7
        Private ReadOnly r As String()

        Friend Sub New(parts As String())
            r = parts
        End Sub

        Public ReadOnly Property PathName As String Implements ISwDMComponent7.PathName
            Get
                Return r(0)
            End Get
        End Property

        Public ReadOnly Property ConfigurationName As String Implements ISwDMComponent7.ConfigurationName
            Get
                Return r(1)
            End Get
        End Property

        Public ReadOnly Property IsVirtual As Boolean Implements ISwDMComponent7.IsVirtual
            Get
                Return r(3) = "1"
            End Get
        End Property

        Public ReadOnly Property ExcludeFromBOM As Boolean Implements ISwDMComponent7.ExcludeFromBOM
            Get
                Return False
            End Get
        End Property

        Public Function IsSuppressed() As Boolean Implements ISwDMComponent7.IsSuppressed
            Return r(2) = "1"
        End Function

        Public Function IsEnvelope() As Boolean Implements ISwDMComponent7.IsEnvelope
            Return False
        End Function

        Public Function IsHidden() As Boolean Implements ISwDMComponent7.IsHidden
            Return False
        End Function
    End Class

    Public Class SwDMCutListItem2
        Private ReadOnly doc As SwDMDocument18
        Private ReadOnly itemName As String

        Friend Sub New(d As SwDMDocument18, n As String)
            doc = d : itemName = n
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return itemName
            End Get
        End Property

        ' "" (and type swDmCustomInfoUnknown) when the item has no such property.
        Public Function GetCustomPropertyValue2(ByVal fieldName As String, ByRef type As SwDmCustomInfoType, ByRef linkedTo As String) As String
            ' linkedTo receives the value itself here. The real API gives the property's
            ' expression, which differs from the value when the property is linked, for example to
            ' the part's mass.
            Dim v = doc.PropValue("CutList:" & itemName, fieldName)
            type = If(v Is Nothing, SwDmCustomInfoType.swDmCustomInfoUnknown, SwDmCustomInfoType.swDmCustomInfoText)
            linkedTo = If(v, "")
            Return If(v, "")
        End Function

        Public Function AddCustomProperty(ByVal fieldName As String, ByVal type As SwDmCustomInfoType, ByVal value As String) As Boolean
            Return doc.AddProp("CutList:" & itemName, fieldName, value)
        End Function

        Public Function DeleteCustomProperty(ByVal fieldName As String) As Boolean
            Return doc.DeleteProp("CutList:" & itemName, fieldName)
        End Function
    End Class

End Namespace
