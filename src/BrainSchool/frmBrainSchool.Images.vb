' Prepares the drawing surfaces and bitmaps the form needs before it can paint, picking sizes and
' image sets from the screen-layout flags in Imaging.AppState. LoadImages first sets _scrollOffset
' and the two small off-screen bitmaps from those flags, then allocates the form-sized back and
' overlay buffers. It then reads embedded resources from the executing assembly, each named by a
' string passed through StringDecoder.TextCodec.Decode. A layout-specific set fills the _images
' sprite fields, and one shared set fills the other AppState images, the marker and bonus arrays
' and _finalImage. Finally it builds two ImageAttributes objects whose color keys make one color
' transparent when later draws pass them in.
Imports System.Drawing.Imaging

Namespace BrainSchool
Partial Public Class frmBrainSchool
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills form fields and Imaging.AppState members in a fixed order, and later steps read
    ''' earlier results, such as the color key sampled from FrameBitmap, so statements cannot be
    ''' freely reordered. A resource that fails to load throws out of the method and leaves every
    ''' field after it unassigned.
    ''' </summary>
    Private Sub LoadImages()

        ' Resources are looked up only in the assembly that holds this code, so every image must
        ' be embedded there under exactly the decoded name.
        Dim currentAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' The offset is 32 for large screens, 16 for detailed small screens and 8 for plain small
        ' screens. LargeScreen is tested first, so it wins if both flags are set; if neither is
        ' set, _scrollOffset keeps its previous value.
        If Imaging.AppState.ScreenLayout.LargeScreen = True Then
            _scrollOffset = 32
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed = True Then
                _scrollOffset = 16
            Else
                ' Plain small screens take the smallest step, 8, which is half the detailed small
                ' value and a quarter of the large-screen value.
                _scrollOffset = 8
            End If
        End If


        ' Both buffers take the form's Width and Height as they are at this call, so a 640 by 480
        ' form gets two 640 by 480 bitmaps. Resizing the form afterwards does not reallocate them,
        ' so the form should already have its final size when this runs.
        _backBuffer = New Bitmap(Me.Width, Me.Height)
        _overlayBuffer = New Bitmap(Me.Width, Me.Height)

        ' The large layout uses 108 by 32 pixels and the small layout exactly half in each
        ' dimension, 54 by 16. Main and back bitmaps always get the same size within a branch.
        If Imaging.AppState.ScreenLayout.LargeScreen = True Then
            Imaging.AppState.MainBitmap = New Bitmap(108, 32)
            Imaging.AppState.BackBitmap = New Bitmap(108, 32)
        ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
            Imaging.AppState.MainBitmap = New Bitmap(54, 16)
            Imaging.AppState.BackBitmap = New Bitmap(54, 16)
        End If

        ' These graphics objects are created only after the branch above assigns the bitmaps. With
        ' neither layout flag set, these calls wrap whatever MainBitmap and BackBitmap held
        ' before.
        Imaging.AppState.MainGraphics = Graphics.FromImage(Imaging.AppState.MainBitmap)
        Imaging.AppState.BackGraphics = Graphics.FromImage(Imaging.AppState.BackBitmap)

        ' One stream variable is reused for every resource, and each new Bitmap is built from the
        ' stream current at that moment.
        Dim i As IO.Stream

        ' Only Sprite01 through Sprite24 vary by layout. Every branch assigns the same 24 fields,
        ' so code that reads _images need not know which set was loaded. If neither layout flag is
        ' set, no sprite field is assigned here.
        If Imaging.AppState.ScreenLayout.LargeScreen = True Then

            ' Each step decodes a resource name and asks the assembly for it. A name with no
            ' matching embedded resource returns Nothing, and constructing a Bitmap from Nothing
            ' throws, which stops loading at that point.
            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwAQQBQAGwAdQBzAC4AZwBpAGYA"))
            _images.Sprite01 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAFMAdABhAHIALgBnAGkAZgA="))
            _images.Sprite02 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAeQBTAHQAYQByAC4AZwBpAGYA"))
            _images.Sprite03 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwAWQBlAGEAcgAxAC4AZwBpAGYA"))
            _images.Sprite04 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwAWQBlAGEAcgAyAC4AZwBpAGYA"))
            _images.Sprite05 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwAWQBlAGEAcgAzAC4AZwBpAGYA"))
            _images.Sprite06 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwAWQBlAGEAcgA0AC4AZwBpAGYA"))
            _images.Sprite07 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEEALgBnAGkAZgA="))
            _images.Sprite08 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEIAUABsAHUAcwAuAGcAaQBmAA=="))
            _images.Sprite09 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEIALgBnAGkAZgA="))
            _images.Sprite10 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEMAUABsAHUAcwAuAGcAaQBmAA=="))
            _images.Sprite11 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEMALgBnAGkAZgA="))
            _images.Sprite12 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEQALgBnAGkAZgA="))
            _images.Sprite13 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBTAG0AYQBsAGwARwByAGUAZQBuAEUALgBnAGkAZgA="))
            _images.Sprite14 = New Bitmap(i)


            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBBAFAAbAB1AHMALgBnAGkAZgA="))
            _images.Sprite15 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBHAHIAZQBlAG4AUwB0AGEAcgAuAGcAaQBmAA=="))
            _images.Sprite16 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBHAHIAZQB5AFMAdABhAHIALgBnAGkAZgA="))
            _images.Sprite17 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBBAC4AZwBpAGYA"))
            _images.Sprite18 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBCAFAAbAB1AHMALgBnAGkAZgA="))
            _images.Sprite19 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBCAC4AZwBpAGYA"))
            _images.Sprite20 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBDAFAAbAB1AHMALgBnAGkAZgA="))
            _images.Sprite21 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBDAC4AZwBpAGYA"))
            _images.Sprite22 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBEAC4AZwBpAGYA"))
            _images.Sprite23 = New Bitmap(i)

            i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBWAEcAQQBFAC4AZwBpAGYA"))
            _images.Sprite24 = New Bitmap(i)

        ElseIf Imaging.AppState.ScreenLayout.SmallScreen = True Then
            ' SmallScreenDetailed chooses between two sprite sets. It is consulted only when
            ' LargeScreen is false and SmallScreen is true.
            If Imaging.AppState.ScreenLayout.SmallScreenDetailed = True Then

                ' The detailed set loads Sprite01 to Sprite14 from names of its own; the plain
                ' branch below uses different names for those fourteen fields.
                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAQQBQAGwAdQBzAC4AZwBpAGYA"))
                _images.Sprite01 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAFMAdABhAHIALgBnAGkAZgA="))
                _images.Sprite02 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAeQBTAHQAYQByAC4AZwBpAGYA"))
                _images.Sprite03 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAWQBlAGEAcgAxAC4AZwBpAGYA"))
                _images.Sprite04 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAWQBlAGEAcgAyAC4AZwBpAGYA"))
                _images.Sprite05 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAWQBlAGEAcgAzAC4AZwBpAGYA"))
                _images.Sprite06 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAWQBlAGEAcgA0AC4AZwBpAGYA"))
                _images.Sprite07 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEEALgBnAGkAZgA="))
                _images.Sprite08 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEIAUABsAHUAcwAuAGcAaQBmAA=="))
                _images.Sprite09 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEIALgBnAGkAZgA="))
                _images.Sprite10 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEMAUABsAHUAcwAuAGcAaQBmAA=="))
                _images.Sprite11 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEMALgBnAGkAZgA="))
                _images.Sprite12 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEQALgBnAGkAZgA="))
                _images.Sprite13 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwARwByAGUAZQBuAEUALgBnAGkAZgA="))
                _images.Sprite14 = New Bitmap(i)


                ' Sprite15 to Sprite24 use the same ten resource names here as in the plain
                ' small-screen branch. Both small layouts therefore share these images and differ
                ' only in the first fourteen sprites.
                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBBAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite15 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBHAHIAZQBlAG4AUwB0AGEAcgAuAGcAaQBmAA=="))
                _images.Sprite16 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBHAHIAZQB5AFMAdABhAHIALgBnAGkAZgA="))
                _images.Sprite17 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBBAC4AZwBpAGYA"))
                _images.Sprite18 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBCAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite19 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBCAC4AZwBpAGYA"))
                _images.Sprite20 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBDAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite21 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBDAC4AZwBpAGYA"))
                _images.Sprite22 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBEAC4AZwBpAGYA"))
                _images.Sprite23 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBFAC4AZwBpAGYA"))
                _images.Sprite24 = New Bitmap(i)

            Else
                ' The plain small branch fills the same 24 fields as the detailed one; only its
                ' names for Sprite01 to Sprite14 differ.
                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBBAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite01 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBHAHIAZQBlAG4AUwB0AGEAcgAuAGcAaQBmAA=="))
                _images.Sprite02 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBHAHIAZQB5AFMAdABhAHIALgBnAGkAZgA="))
                _images.Sprite03 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAUwBRAFUAQQBSAEUAWQBlAGEAcgAxAC4AZwBpAGYA"))
                _images.Sprite04 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAUwBRAFUAQQBSAEUAWQBlAGEAcgAyAC4AZwBpAGYA"))
                _images.Sprite05 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAUwBRAFUAQQBSAEUAWQBlAGEAcgAzAC4AZwBpAGYA"))
                _images.Sprite06 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAG0AYQBsAGwAUwBRAFUAQQBSAEUAWQBlAGEAcgA0AC4AZwBpAGYA"))
                _images.Sprite07 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBBAC4AZwBpAGYA"))
                _images.Sprite08 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBCAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite09 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBCAC4AZwBpAGYA"))
                _images.Sprite10 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBDAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite11 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBDAC4AZwBpAGYA"))
                _images.Sprite12 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBEAC4AZwBpAGYA"))
                _images.Sprite13 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBTAFEAVQBBAFIARQBFAC4AZwBpAGYA"))
                _images.Sprite14 = New Bitmap(i)


                ' These ten names repeat the detailed branch exactly. Changing a name here without
                ' changing it there makes the two small layouts show different images for these
                ' sprites.
                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBBAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite15 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBHAHIAZQBlAG4AUwB0AGEAcgAuAGcAaQBmAA=="))
                _images.Sprite16 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBHAHIAZQB5AFMAdABhAHIALgBnAGkAZgA="))
                _images.Sprite17 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBBAC4AZwBpAGYA"))
                _images.Sprite18 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBCAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite19 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBCAC4AZwBpAGYA"))
                _images.Sprite20 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBDAFAAbAB1AHMALgBnAGkAZgA="))
                _images.Sprite21 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBDAC4AZwBpAGYA"))
                _images.Sprite22 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBEAC4AZwBpAGYA"))
                _images.Sprite23 = New Bitmap(i)

                i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUgBlAHAAbwByAHQAcwBFAC4AZwBpAGYA"))
                _images.Sprite24 = New Bitmap(i)

            End If
        End If


        ' From here on each image is loaded once for every layout, independent of the screen
        ' flags, and stored either on Imaging.AppState or on the form.
        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBpAG4AMQA2AC4AZwBpAGYA"))
        Imaging.AppState.ButtonUpImage = New Bitmap(i)


        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBvAHUAdAAyADQALgBnAGkAZgA="))
        Imaging.AppState.ButtonDownImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBpAG4AMgA0AC4AZwBpAGYA"))
        Imaging.AppState.ButtonHoverImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBvAHUAdAAzADIALgBnAGkAZgA="))
        Imaging.AppState.LogoImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBpAG4AMwAyAC4AZwBpAGYA"))
        Imaging.AppState.BackdropImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBvAHUAdAA0ADgALgBnAGkAZgA="))
        Imaging.AppState.CardImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AegBvAG8AbQBpAG4ANAA4AC4AZwBpAGYA"))
        Imaging.AppState.BannerImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AbABlAGYAdAAyADQALgBnAGkAZgA="))
        Imaging.AppState.TitleImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AbABlAGYAdAA0ADgALgBnAGkAZgA="))
        Imaging.AppState.CloseImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AcgBpAGcAaAB0ADIANAAuAGcAaQBmAA=="))
        Imaging.AppState.MinimizeImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AcgBpAGcAaAB0ADQAOAAuAGcAaQBmAA=="))
        Imaging.AppState.HelpImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AUAB1AHIAZQBXAGgAaQB0AGUALgBnAGkAZgA="))
        Imaging.AppState.ThumbnailImage = New Bitmap(i)


        ' Drawing contexts for the two form-sized buffers are made only now, after the
        ' layout-specific loading. They stay bound to the bitmaps allocated at the top of this
        ' method.
        _graphics = Graphics.FromImage(_backBuffer)
        _overlayGraphics = Graphics.FromImage(_overlayBuffer)
        ' The overlay starts fully white rather than in the transparent black that a new Bitmap
        ' holds before any drawing; the back buffer is not cleared.
        _overlayGraphics.Clear(Color.White)

        ' A failure at this load leaves the buffer graphics created but every image after it
        ' unassigned.
        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AMgA0AGIAcgBhAGkAbgAyAC4AZwBpAGYA"))
        Imaging.AppState.PreviewImage = New Bitmap(i)


        ' The next six bitmaps go into AppState fields. FrameBitmap, the last of them, must be
        ' loaded before DimAttributes samples its pixel below.
        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AQwByAG8AcwBzAE8AdQB0ADIANAAuAGcAaQBmAA=="))
        Imaging.AppState.CursorBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AQwByAG8AcwBzAE8AdQB0AEIAbABhAGMAawBCAGEAYwBrADIANAAuAGcAaQBmAA=="))
        Imaging.AppState.GlowBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABpAGMAawBCAGwAYQBjAGsAQgBhAGMAawAzADIALgBnAGkAZgA="))
        Imaging.AppState.TileBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABpAGMAawAxADIAOAAuAGcAaQBmAA=="))
        Imaging.AppState.HighlightBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABpAGMAawBCAGwAYQBjAGsAQgBhAGMAawAxADIAOAAuAGcAaQBmAA=="))
        Imaging.AppState.SpriteBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AQwByAG8AcwBzAE8AdQB0ADEAMgA4AC4AZwBpAGYA"))
        Imaging.AppState.FrameBitmap = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABhAHIAZwBlAHQAUwBjAG8AcgBlAC4AZwBpAGYA"))
        ' Marker images fill indices 1 to 3 and bonus images fill 1 to 6. Index 0 of either array
        ' is never written here, so the arrays need upper bounds of at least 3 and 6.
        _markerImages(1) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABhAHIAZwBlAHQAQwBsAG8AYwBrAC4AZwBpAGYA"))
        _markerImages(2) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABhAHIAZwBlAHQATQBvAHYAZQBzAC4AZwBpAGYA"))
        _markerImages(3) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIAMQAuAGcAaQBmAA=="))
        ' The six bonus images are loaded in index order; any failure leaves the higher indices
        ' empty.
        _bonusImages(1) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIAMgAuAGcAaQBmAA=="))
        _bonusImages(2) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIAMwAuAGcAaQBmAA=="))
        _bonusImages(3) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIANAAuAGcAaQBmAA=="))
        _bonusImages(4) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIANQAuAGcAaQBmAA=="))
        _bonusImages(5) = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AYQBwAGwAdQBzAHMAdABhAHIANgAuAGcAaQBmAA=="))
        _bonusImages(6) = New Bitmap(i)

        ' Three more shared AppState images follow, and none depends on the layout or on the
        ' images loaded before it.
        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARQB4AGEAbQBIAGUAYQByAHQALgBnAGkAZgA="))
        Imaging.AppState.HighlightImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARQB4AGEAbQBSAGUAYQBkAG8AdQB0AEIAbwB4AC4AZwBpAGYA"))
        Imaging.AppState.ShadowImage = New Bitmap(i)

        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4ARQB4AGEAbQBIAGUAYQByAHQAQgBvAHgALgBnAGkAZgA="))
        Imaging.AppState.IconImage = New Bitmap(i)

        ' Both ImageAttributes objects are stored on AppState for later DrawImage calls. There,
        ' any pixel matching the key color is skipped and drawn as transparent.
        Imaging.AppState.DimAttributes = New ImageAttributes()
        ' Passing the same color as both low and high bound keys out that single exact color. It
        ' is sampled from pixel (1, 1) of FrameBitmap, so whatever color sits there becomes
        ' transparent. The image must be at least 2 by 2 pixels, or GetPixel throws.
        Imaging.AppState.DimAttributes.SetColorKey(Imaging.AppState.FrameBitmap.GetPixel(1, 1), Imaging.AppState.FrameBitmap.GetPixel(1, 1))
        Imaging.AppState.FadeAttributes = New ImageAttributes()
        ' This key is fixed to pure magenta, red 255, green 0, blue 255, instead of being sampled
        ' from an image. Only pixels of exactly that color vanish when drawn with FadeAttributes.
        Imaging.AppState.FadeAttributes.SetColorKey(Color.Magenta, Color.Magenta)

        ' Loaded last and kept on the form in _finalImage rather than on AppState. It is assigned
        ' only if every earlier load succeeded.
        i = currentAssembly.GetManifestResourceStream(StringDecoder.TextCodec.Decode("QgByAGEAaQBuAFMAYwBoAG8AbwBsAC4AVABpAG0AZQBPAHUAdAAuAGcAaQBmAA=="))
        _finalImage = New Bitmap(i)

    End Sub

End Class
End Namespace
