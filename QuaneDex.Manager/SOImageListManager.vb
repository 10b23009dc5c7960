' Pairs a Windows Forms ImageList with a NameValueCollection so images can be fetched by name as
' well as by position. Each Add appends the image, then stores its position as a string under the
' lowercased name. Remove deletes the image and shifts the stored positions above it down, keeping
' both in step. Repeated names are ignored, and failures give Nothing, -1 or False instead of an
' exception.
Imports System.Collections.Specialized

Public Class SOImageListManager

#Region "Constructors"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Size and color depth are set while the new list is still empty.
    ''' </summary>
    Public Sub New(ByVal s As Size, ByVal c As ColorDepth)
        _ImageList.ImageSize = s
        _ImageList.ColorDepth = c
    End Sub

    Public Sub New(ByVal s As Size)
        _ImageList.ImageSize = s
    End Sub
#End Region

#Region "Fields"
    Dim _ImageList As System.Windows.Forms.ImageList = New System.Windows.Forms.ImageList
    ''' <summary>
    ''' Maps each lowercased name to its image's list position, held as a string.
    ''' </summary>
    Dim _InnerCol As New NameValueCollection
#End Region

#Region "Methods"

    Public Sub Dispose()
        Try
            Clear()
        Catch

        End Try

    End Sub

    Public Function GetImage(ByVal Index As Integer) As System.Drawing.Image
        Try
            Return _ImageList.Images.Item(Index)
        Catch
            Return Nothing

        End Try
    End Function

    Public Function GetImage(ByVal ImageName As String) As System.Drawing.Image
        Try
            Return _ImageList.Images.Item(GetIndex(ImageName))
        Catch
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Counts the names from zero in the collection's order and returns the one at Index, or
    ''' Nothing when Index is out of range.
    ''' </summary>
    Public Function GetKey(ByVal Index As Integer) As String
        Try
            Dim v As Integer = -1

            For Each s As String In _InnerCol.Keys
                v += 1

                If v = Index Then
                    Return s
                End If

            Next

            Return Nothing
        Catch
            Return Nothing
        End Try
    End Function


    Public ReadOnly Property Keys() As Collections.ICollection
        Get
            Return _InnerCol.Keys

        End Get
    End Property


    Public Property ImageList() As System.Windows.Forms.ImageList
        Set(ByVal Value As System.Windows.Forms.ImageList)
            ' Clear runs first, emptying the names and disposing the old list; images already in
            ' the new list get no names.
            Clear()
            _ImageList = Value
        End Set

        Get
            Return _ImageList

        End Get
    End Property

    Public Sub Add(ByVal value As Icon, ByVal ImageName As String)

        If Not Exist(ImageName) Then
            Try
                _ImageList.Images.Add(value)

                ' Recorded after the image is added, so with two images present the new one is
                ' stored as "2".
                _InnerCol.Add(ImageName.ToLower, CStr(GetCurrentInsertPosition()))

            Catch

            End Try
        End If
    End Sub

    Public Function Exist(ByVal ImageName As String) As Boolean
        Try
            Return _InnerCol.Item(ImageName.ToLower) <> Nothing
        Catch
            Return False
        End Try
    End Function

    Public Sub Add(ByVal value As System.Drawing.Image, ByVal ImageName As String)
        If Not Exist(ImageName) Then
            Try
                _ImageList.Images.Add(value)

                _InnerCol.Add(ImageName.ToLower, CStr(GetCurrentInsertPosition()))

            Catch

            End Try
        End If
    End Sub


    Public Sub Add(ByVal value As System.Drawing.Image, ByVal TransparentColor As System.Drawing.Color, ByVal ImageName As String)
        If Not Exist(ImageName) Then
            Try
                _ImageList.Images.Add(value, TransparentColor)

                _InnerCol.Add(ImageName.ToLower, CStr(GetCurrentInsertPosition()))

            Catch

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gives the last image's position, so the Add methods call it straight after adding.
    ''' </summary>
    Public Function GetCurrentInsertPosition() As Integer
        Return _ImageList.Images.Count - 1
    End Function


    Public Function GetIndex(ByVal ImageName As String) As Integer
        Try
            If Not Exist(ImageName) Then Return -1
            Return CInt(_InnerCol.Item(ImageName.ToLower))
        Catch
            Return -1
        End Try
    End Function

    Public Sub Remove(ByVal ImageName As String)
        If Exist(ImageName) Then
            Try
                Dim removed As Integer = GetIndex(ImageName)
                _ImageList.Images.RemoveAt(removed)
                _InnerCol.Remove(ImageName.ToLower)

                ' AllKeys is an array of the names, so values can change inside the loop. With
                ' a=0, b=1 and c=2, removing b leaves a=0 and c=1.
                For Each k As String In _InnerCol.AllKeys
                    If CInt(_InnerCol.Item(k)) > removed Then
                        _InnerCol.Item(k) = CStr(CInt(_InnerCol.Item(k)) - 1)
                    End If
                Next

            Catch

            End Try
        End If
    End Sub

    Public Sub Clear()
        Try
            _InnerCol.Clear()
        Catch

        End Try

        Try
            _ImageList.Dispose()
            _ImageList.Images.Clear()
        Catch

        End Try
    End Sub
#End Region
End Class
