''' <summary>
''' Enumerations of the HDF5 windows of the program.
''' </summary>
Public Class HDF5Enums

    ''' <summary>
    ''' Image indexes of the HDF5 dataset picker's tree (its image list holds Root, Dataset,
    ''' FolderClose, FolderOpen, ... in that order).
    ''' </summary>
    Public Enum HDFToolImageTypes
        Dataset_Close = 1
        Folder_Close = 2
        Folder_Open = 3
    End Enum

End Class
