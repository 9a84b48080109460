' Works out which dictionary rule files are active and where each group of them lives on disk.
' DicFiles walks the preprocess, main and postprocess groups in that fixed order, so the returned
' paths list all preprocess files first and all postprocess files last, each group sorted on its
' own. For each group the file names come either from a listing of *.dic files in the folder or
' from a comma-separated list in the settings. DicFolder supplies the folder each name is joined
' to, and names that do not lead to an existing file are dropped without error.
Imports System.IO

Namespace belvinia.TextProcessing.Dictionary
    Class DicConfig

        ''' <summary>
        ''' Flag values combine with Or: AllActive is 1 Or 4 Or 2 = 7, and AllFiles adds
        ''' IncludeDisabled to give 15.
        ''' </summary>
        Enum DicGroup
            AllActive = PreProcess Or Dictionary Or PostProcess
            AllFiles = PreProcess Or Dictionary Or PostProcess Or IncludeDisabled
            PreProcess = 1
            PostProcess = 2
            Dictionary = 4
            IncludeDisabled = 8
        End Enum

        ''' <summary>
        ''' IncludeDisabled overrides the settings lists and takes every *.dic in a group's folder;
        ''' a settings value of exactly "*" does the same for that group alone.
        ''' </summary>
        Shared ReadOnly Property DicFiles(Group As DicGroup) As String()
            Get
                Dim lst As New List(Of String)
                If (Group And DicGroup.PreProcess) = DicGroup.PreProcess Then
                    Dim preprocess() As String
                    ' A missing preprocess folder yields an empty group instead of a directory
                    ' listing.
                    If Not Directory.Exists(DicConfig.DicFolder(DicGroup.PreProcess)) Then
                        preprocess = New String() {}
                    ElseIf Settings.Dic.dicfilesPreprocess = "*" Or (Group And DicGroup.IncludeDisabled) = DicGroup.IncludeDisabled Then
                        preprocess = IO.Directory.GetFiles(DicConfig.DicFolder(DicGroup.PreProcess), "*.dic")
                    Else
                        preprocess = Split(Settings.Dic.dicfilesPreprocess, ",")
                    End If
                    Array.Sort(preprocess)
                    Dim fname As String
                    For Each s As String In preprocess
                        ' Path.Combine keeps a rooted second argument as it is, so paths from
                        ' GetFiles that already carry a rooted folder are not prefixed twice,
                        ' while bare names from the settings get the folder added.
                        fname = Path.Combine(DicConfig.DicFolder(DicGroup.PreProcess), s)
                        If File.Exists(fname) Then lst.Add(fname)
                    Next
                End If

                If (Group And DicGroup.Dictionary) = DicGroup.Dictionary Then
                    Dim main() As String
                    If Settings.Dic.dicfiles = "*" Or (Group And DicGroup.IncludeDisabled) = DicGroup.IncludeDisabled Then
                        main = IO.Directory.GetFiles(DicConfig.DicFolder(DicGroup.Dictionary), "*.dic")
                    Else
                        main = Split(Settings.Dic.dicfiles, ",")
                    End If
                    Array.Sort(main)
                    Dim fname As String
                    For Each s As String In main
                        fname = Path.Combine(DicConfig.DicFolder(DicGroup.Dictionary), s)
                        If File.Exists(fname) Then lst.Add(fname)
                    Next
                End If

                If (Group And DicGroup.PostProcess) = DicGroup.PostProcess Then
                    Dim postprocess() As String
                    If Not Directory.Exists(DicConfig.DicFolder(DicGroup.PostProcess)) Then
                        postprocess = New String() {}
                    ElseIf Settings.Dic.dicfilesPostprocess = "*" Or (Group And DicGroup.IncludeDisabled) = DicGroup.IncludeDisabled Then
                        postprocess = IO.Directory.GetFiles(DicConfig.DicFolder(DicGroup.PostProcess), "*.dic")
                    Else
                        postprocess = Split(Settings.Dic.dicfilesPostprocess, ",")
                    End If
                    Array.Sort(postprocess)
                    Dim fname As String
                    For Each s As String In postprocess
                        fname = Path.Combine(DicConfig.DicFolder(DicGroup.PostProcess), s)
                        If File.Exists(fname) Then lst.Add(fname)
                    Next
                End If

                Return lst.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Returns the Dictionary Folder of the specified dic-Group 
        ''' </summary>
        Shared ReadOnly Property DicFolder(Optional Group As DicGroup = DicGroup.Dictionary) As String
            Get
                ' Only the exact PreProcess and PostProcess values get the subfolders 1 and 2;
                ' Dictionary and any combined flag value, such as AllActive, resolve to the main
                ' Dic folder.
                Select Case Group
                    Case DicConfig.DicGroup.PreProcess
                        Return appPath("Dic\1")
                    Case DicConfig.DicGroup.PostProcess
                        Return appPath("Dic\2")
                    Case Else
                        Return appPath("Dic")
                End Select
            End Get
        End Property

    End Class
End Namespace
