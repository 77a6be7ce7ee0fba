Imports System.Drawing

Namespace BRARORIA
    Partial Public Class BSStylePresetValue

#Region "Constructors"

        ''' <summary>
        ''' 使用模板构造实例。
        ''' </summary>
        Public Sub New(ByVal m As BSStylePresets)

            ' These seven values are set for every preset, including None and unlisted values. No
            ' Case below assigns mBGradientAngle, mOutLineType, mOutLineWidth, mDottedOff,
            ' mRunDotted, mCornerRadius or mMargin, so every preset shares them.
            mBGradientAngle = 90.0F
            ' The outline type, outline width, dotted offset, dotted flag, corner radius and
            ' margin are written before the Select Case runs. A Case that also assigned one of
            ' these fields would run later and replace the value. If a preset ever needs its own
            ' outline or margin, put the assignment inside that Case rather than moving these
            ' lines below End Select. Moving them would overwrite whatever the Case set.
            mOutLineType = BSLINETYPR.Solid
            ' 1.0F is a Single literal, like the other outline and radius values here. The width
            ' is the same for every preset. To give a single preset a different width, assign
            ' mOutLineWidth inside its Case, where the new value replaces this one.
            mOutLineWidth = 1.0F
            ' mDottedOff starts at 0.0 here and mRunDotted starts at False on the next line. Both
            ' hold for every preset, None included, so a new instance keeps these two values until
            ' some other member changes them.
            mDottedOff = 0.0F
            ' Together with mOutLineType = Solid, this means every preset begins from the same
            ' line settings. Only the colour, factor and position fields inside the Select differ
            ' from one preset to another.
            mRunDotted = False
            ' mCornerRadius is 0.0 for every preset. Any other radius has to be set after
            ' construction, because no Case assigns this field.
            mCornerRadius = 0.0F
            ' mMargin gets the integer literal 4, not one of the Single literals used above. Every
            ' preset, None included, starts with a margin of 4.
            mMargin = 4

            'rotateColor
            mRotateColor = False

            ' This Select Case has no Case Else. Any value not listed, like None, assigns no
            ' colours, factors or positions, so those fields keep the values they held before this
            ' point. If a preset value ever appears in two Cases, only the first one runs.
            Select Case m

                ' None leaves every colour and stop array unassigned. Code reading those fields
                ' for this preset gets their starting values, not themed colours.
                Case BSStylePresets.None


                ' This is the only preset that assigns mRotateColor. It repeats the False set
                ' before the Select, and every other preset keeps that default.
                Case BSStylePresets.OnlyCoolBlueA

                    '蓝
                    mRotateColor = False
                    ' In every preset the XuanZhong colour is the matching MoRen colour with 10
                    ' added to each of R, G and B, and AnXia is the MoRen colour with 10
                    ' subtracted. Each channel is kept inside 0 to 255. OnlyCoolBlueA's XuanZhong
                    ' colours and ComboBoxListStyle do not follow this pattern. Keep the 0 to 255
                    ' limit when adding or editing a preset: Color.FromArgb throws
                    ' ArgumentException for any component outside that range, and the whole
                    ' constructor then fails.
                    mBMoRenFirstColor = Color.FromArgb(255, 0, 112, 188)
                    ' The second colour repeats 0,112,188 exactly, so the MoRen pair for
                    ' OnlyCoolBlueA is one colour. Any blend between the first and second colour,
                    ' at any of the seven factors on the next line, gives 0,112,188.
                    mBMoRenSecondColor = Color.FromArgb(255, 0, 112, 188)
                    ' Every preset keeps each Factors array the same length as its Positions
                    ' array: 7 and 7 for MoRen and JinYong, 3 and 3 for XuanZhong, 5 and 5 for
                    ' AnXia. Keep them paired when editing. Positions always rise from 0 to 1.0.
                    ' Factors do not have to rise: here 0.15 drops to 0.05 before climbing to
                    ' 0.85.
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    ' The MoRen positions step by 0.2 up to 0.8 and then by 0.1 to 0.9 and 1.0.
                    ' The last three stops therefore sit twice as close together as the first
                    ' five. The same spacing is copied into every preset's MoRen and JinYong
                    ' positions.
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' Here XuanZhong is MoRen plus 20 per channel (0,112,188 gives 20,132,208),
                    ' not the plus 10 used everywhere else.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 20, 132, 208)
                    ' Both XuanZhong colours are the same 20,132,208, so this state is one solid
                    ' colour, like MoRen. Further down, the L XuanZhong colour uses this same
                    ' value, which keeps the fill and L colours matched.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 20, 132, 208)
                    ' The XuanZhong factors end at 1.5, the only factor above 1 in any array. The
                    ' middle stop sits at position 0.6.
                    mBXuanZhongFactors = {0.0F, 0.7F, 1.5F}
                    ' The XuanZhong arrays hold three entries where MoRen and JinYong hold seven
                    ' and AnXia holds five. Code that reads these fields cannot assume one length
                    ' across states. It has to take each length from the array itself.
                    mBXuanZhongPositions = {0.0F, 0.6F, 1.0F}
                    ' AnXia still follows the minus 10 rule. Red stays at 0 because 0 minus 10 is
                    ' below range.
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 102, 178)
                    ' Compared with the XuanZhong colour 20,132,208, AnXia is 30 lower in green
                    ' and blue. XuanZhong rose by 20 from the MoRen base and AnXia fell by 10 from
                    ' the same base.
                    mBAnXiaSecondColor = Color.FromArgb(255, 0, 102, 178)
                    ' Only the AnXia factors do not start at 0. They begin and end at 0.2 and peak
                    ' at 0.8 at position 0.6.
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    ' The gaps between AnXia positions shrink from 0.3 to 0.2 after the middle
                    ' stop. As a result the factor climbs from 0.2 to 0.8 over 0.6 of the range,
                    ' then falls from 0.8 back to 0.2 over the remaining 0.4.
                    mBAnXiaPositions = {0.0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    ' The JinYong fill (204,204,204 to 190,190,190, with the MoRen stops) is the
                    ' same in every preset. A JinYong control therefore looks the same whatever
                    ' preset it uses.
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    ' The JinYong second colour is 14 lower per channel than the first (204 to
                    ' 190). Unlike the MoRen pair in this preset, JinYong is a true two-colour
                    ' pair even inside an Only preset.
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    ' JinYong copies the MoRen factor values, but through its own array literal.
                    ' Each assignment builds a new array, so changing one element of
                    ' mBJinYongFactors at run time leaves mBMoRenFactors as it was.
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    ' Each Case builds its arrays again every time the constructor runs. Two
                    ' instances created from the same preset therefore never share an array
                    ' object, and editing one instance's positions does not reach the other.
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' In every preset, the L colours for MoRen, XuanZhong and AnXia equal that
                    ' state's B second colour. If you change a second colour, change the matching
                    ' L colour too, or the two will no longer match. L JinYong is 150,150,150 in
                    ' every preset, not one of the JinYong fill colours 204 and 190.
                    mLMoRenColor = Color.FromArgb(255, 0, 112, 188)
                    ' The L XuanZhong colour carries the same plus-20 offset as the XuanZhong
                    ' fill. Between the L XuanZhong and L AnXia colours of this preset, green and
                    ' blue are 30 apart and red is 20 apart. In the presets that use the plain
                    ' plus and minus 10 step, that gap is 20.
                    mLXuanZhongColor = Color.FromArgb(255, 20, 132, 208)
                    mLAnXiaColor = Color.FromArgb(255, 0, 102, 178)
                    ' L JinYong 150,150,150 is darker than both JinYong fill colours: 54 below the
                    ' first colour 204 and 40 below the second colour 190.
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' In most presets the text is opaque white for MoRen, XuanZhong and AnXia, and
                    ' 85,85,85 for JinYong. Only OnlyCoolBlueC, OnlyNeutralWhiteA and
                    ' ComboBoxListStyle use other text colours. JinYong text is 85,85,85 in all of
                    ' them.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    ' All four T colours pass 255 as the first Color.FromArgb argument, which is
                    ' alpha, so none is transparent. The XuanZhong and AnXia T colours are the
                    ' same white as MoRen. Between those three states, only the fill and L colours
                    ' change.
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    ' The JinYong T colour 85,85,85 is 65 below L JinYong 150 and 119 below the
                    ' JinYong first fill colour 204.
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' In presets named Only, the first and second colour of each state are equal, so
                ' the fill is one solid colour whatever the factors are. Presets named Gradient
                ' give the two colours different values.
                Case BSStylePresets.OnlyCoolBlueB

                    '淡蓝 标准
                    mBMoRenFirstColor = Color.FromArgb(255, 41, 171, 226)
                    ' OnlyCoolBlueB follows the plus and minus 10 step with no clamping:
                    ' 41,171,226 gives XuanZhong 51,181,236 and AnXia 31,161,216. Every result
                    ' lies well inside 0 to 255.
                    mBMoRenSecondColor = Color.FromArgb(255, 41, 171, 226)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' XuanZhong here is only 10 above MoRen, so the step from MoRen to XuanZhong
                    ' is half the step used in OnlyCoolBlueA.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 51, 181, 236)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 51, 181, 236)
                    ' These are the same three XuanZhong factors and positions that every preset
                    ' uses. They are repeated in each Case rather than read from one shared field,
                    ' so changing them means editing every Case.
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 31, 161, 216)
                    mBAnXiaSecondColor = Color.FromArgb(255, 31, 161, 216)
                    ' The AnXia factors and positions match OnlyCoolBlueA's value for value. As
                    ' everywhere else, they are a new pair of arrays for this Case.
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 41,171,226 equals both MoRen fill colours. In an Only preset the
                    ' first and second colours are equal, so the L colour also matches the first
                    ' colour. That no longer holds in the Gradient presets.
                    mLMoRenColor = Color.FromArgb(255, 41, 171, 226)
                    mLXuanZhongColor = Color.FromArgb(255, 51, 181, 236)
                    mLAnXiaColor = Color.FromArgb(255, 31, 161, 216)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' The T colours are the same opaque white and 85 grey as in OnlyCoolBlueA,
                    ' even though the fill colours differ. T colours are literal values in every
                    ' Case and are not computed from the fill.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The second colour 255,82,47 is also the L colour. Its XuanZhong red stays at 255
                ' because 255 plus 10 is capped, giving 255,92,57.
                Case BSStylePresets.GradientWarmOrangeA
                    ' GradientWarmOrangeA is the first Case with two different MoRen colours,
                    ' 241,150,26 and 255,82,47. It sits among the Only presets here, but Select
                    ' Case compares values, so where a Case appears does not change which preset
                    ' is chosen.
                    mBMoRenFirstColor = Color.FromArgb(255, 241, 150, 26)
                    mBMoRenSecondColor = Color.FromArgb(255, 255, 82, 47)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 251,160,36 is 241,150,26 plus 10 with no clamp needed. The clamp only
                    ' applies to the second colour on the next line.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 251, 160, 36)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 92, 57)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' AnXia first 231,140,16 is 241,150,26 minus 10. Blue 26 is the smallest
                    ' channel here and still lands above zero, at 16.
                    mBAnXiaFirstColor = Color.FromArgb(255, 231, 140, 16)
                    ' 245,72,37 is the second colour 255,82,47 minus 10 in every channel. Red
                    ' drops the full 10 because only the plus step can reach the upper limit.
                    mBAnXiaSecondColor = Color.FromArgb(255, 245, 72, 37)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The three L colours for this preset run 255,82,47, then 255,92,57, then
                    ' 245,72,37. Red changes only for AnXia, because the XuanZhong red is already
                    ' at the top of the range.
                    mLMoRenColor = Color.FromArgb(255, 255, 82, 47)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 92, 57)
                    mLAnXiaColor = Color.FromArgb(255, 245, 72, 37)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' The T colours stay white even though this preset's fill is a two-colour
                    ' pair. The choice of T colour does not depend on whether a preset is Only or
                    ' Gradient.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' This preset's text is 241,90,36 in the three non-JinYong states, the same value
                ' as OnlyWarmOrangeA's MoRen fill, instead of white.
                Case BSStylePresets.OnlyCoolBlueC

                    ' OnlyCoolBlueC is a light colour with every channel above 200. After adding
                    ' 10, its XuanZhong green reaches 254, one short of the 255 limit.
                    mBMoRenFirstColor = Color.FromArgb(255, 203, 244, 240)
                    mBMoRenSecondColor = Color.FromArgb(255, 203, 244, 240)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 213,254,250 keeps every channel inside the range without clamping. A MoRen
                    ' green of 246 or more would have needed the cap here.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 213, 254, 250)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 213, 254, 250)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 193,234,230 is 203,244,240 minus 10 in every channel.
                    mBAnXiaFirstColor = Color.FromArgb(255, 193, 234, 230)
                    mBAnXiaSecondColor = Color.FromArgb(255, 193, 234, 230)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the three light fill values: 203,244,240, then
                    ' 213,254,250, then 193,234,230.
                    mLMoRenColor = Color.FromArgb(255, 203, 244, 240)
                    mLXuanZhongColor = Color.FromArgb(255, 213, 254, 250)
                    mLAnXiaColor = Color.FromArgb(255, 193, 234, 230)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' These three T colours are separate Color values. Changing OnlyWarmOrangeA's
                    ' fill does not change them, because every line builds its own Color with
                    ' Color.FromArgb.
                    mTMoRenColor = Color.FromArgb(255, 241, 90, 36)
                    mTXuanZhongColor = Color.FromArgb(255, 241, 90, 36)
                    mTAnXiaColor = Color.FromArgb(255, 241, 90, 36)
                    ' JinYong T keeps 85,85,85 even though the other T colours of this preset are
                    ' orange. The JinYong state therefore looks the same here as in the presets
                    ' with white T colours.
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' OnlyCoolGreenA through OnlyCoolGreenD are four Only presets built the same way.
                ' They differ only in their MoRen base and the values derived from it by adding or
                ' subtracting 10.
                Case BSStylePresets.OnlyCoolGreenA

                    '浅绿
                    mBMoRenFirstColor = Color.FromArgb(255, 73, 164, 110)
                    ' The base 73,164,110 is repeated, so the MoRen pair is one colour, as in
                    ' every Only preset.
                    mBMoRenSecondColor = Color.FromArgb(255, 73, 164, 110)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 83,174,120 is 73,164,110 plus 10. No channel comes near 255, so nothing is
                    ' clamped.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 83, 174, 120)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 83, 174, 120)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 63,154,100 is 73,164,110 minus 10. The lowest result is red at 63, far from
                    ' zero.
                    mBAnXiaFirstColor = Color.FromArgb(255, 63, 154, 100)
                    mBAnXiaSecondColor = Color.FromArgb(255, 63, 154, 100)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours copy the fills of each state: 73,164,110, 83,174,120 and
                    ' 63,154,100, with the shared 150 grey for JinYong.
                    mLMoRenColor = Color.FromArgb(255, 73, 164, 110)
                    mLXuanZhongColor = Color.FromArgb(255, 83, 174, 120)
                    mLAnXiaColor = Color.FromArgb(255, 63, 154, 100)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyCoolGreenB uses the base 122,201,67. XuanZhong 132,211,77 and AnXia
                ' 112,191,57 follow from it without any clamping.
                Case BSStylePresets.OnlyCoolGreenB

                    '黄绿
                    mBMoRenFirstColor = Color.FromArgb(255, 122, 201, 67)
                    mBMoRenSecondColor = Color.FromArgb(255, 122, 201, 67)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 132,211,77 is 122,201,67 plus 10. Green is the largest channel at 211, still
                    ' 44 below the limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 132, 211, 77)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 132, 211, 77)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 112,191,57 is the base minus 10. Blue 67 goes to 57, still well above zero.
                    mBAnXiaFirstColor = Color.FromArgb(255, 112, 191, 57)
                    mBAnXiaSecondColor = Color.FromArgb(255, 112, 191, 57)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours repeat the three fill values in the order MoRen, XuanZhong,
                    ' AnXia. If a fill colour here is edited, its L colour has to be edited with
                    ' it.
                    mLMoRenColor = Color.FromArgb(255, 122, 201, 67)
                    mLXuanZhongColor = Color.FromArgb(255, 132, 211, 77)
                    mLAnXiaColor = Color.FromArgb(255, 112, 191, 57)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' OnlyCoolGreenC uses the base 29,188,169. Its smallest channel, red 29, stays
                ' positive after the minus 10 step, at 19.
                Case BSStylePresets.OnlyCoolGreenC

                    '深绿
                    mBMoRenFirstColor = Color.FromArgb(255, 29, 188, 169)
                    mBMoRenSecondColor = Color.FromArgb(255, 29, 188, 169)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 39,198,179 is 29,188,169 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 39, 198, 179)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 39, 198, 179)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 19,178,159 is 29,188,169 minus 10. Red at 19 is the lowest value in this
                    ' Case apart from the fixed JinYong colours.
                    mBAnXiaFirstColor = Color.FromArgb(255, 19, 178, 159)
                    mBAnXiaSecondColor = Color.FromArgb(255, 19, 178, 159)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours use the same three values as the fills: 29,188,169, 39,198,179
                    ' and 19,178,159.
                    mLMoRenColor = Color.FromArgb(255, 29, 188, 169)
                    mLXuanZhongColor = Color.FromArgb(255, 39, 198, 179)
                    mLAnXiaColor = Color.FromArgb(255, 19, 178, 159)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Among the four OnlyCoolGreen presets, OnlyCoolGreenD has the base closest to the
                ' lower limit: its AnXia red is 11, against 63, 57 and 19 in the other three.
                Case BSStylePresets.OnlyCoolGreenD
                    '蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 21, 200, 209)
                    mBMoRenSecondColor = Color.FromArgb(255, 21, 200, 209)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 31,210,219 is 21,200,209 plus 10. Blue 219 is the largest channel and stays
                    ' 36 below the limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 31, 210, 219)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 31, 210, 219)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 11,190,199 is 21,200,209 minus 10. Red 21 minus 10 is 11, so this preset
                    ' needs no clamp.
                    mBAnXiaFirstColor = Color.FromArgb(255, 11, 190, 199)
                    mBAnXiaSecondColor = Color.FromArgb(255, 11, 190, 199)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours repeat the fills: 21,200,209, 31,210,219 and 11,190,199.
                    mLMoRenColor = Color.FromArgb(255, 21, 200, 209)
                    mLXuanZhongColor = Color.FromArgb(255, 31, 210, 219)
                    mLAnXiaColor = Color.FromArgb(255, 11, 190, 199)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyNeutralBlackA is a grey with three equal channels. The plus and minus 10
                ' step keeps it grey, giving 30,30,30 and 10,10,10.
                Case BSStylePresets.OnlyNeutralBlackA
                    '淡黑
                    mBMoRenFirstColor = Color.FromArgb(255, 20, 20, 20)
                    ' The base 20,20,20 is very dark. The AnXia value of 10 leaves only 10 of room
                    ' above zero, so a base below 10 would need clamping.
                    mBMoRenSecondColor = Color.FromArgb(255, 20, 20, 20)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 30, 30, 30)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 30, 30, 30)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' AnXia 10,10,10 is exactly half of the MoRen value 20 in each channel, and a
                    ' third of the XuanZhong value 30.
                    mBAnXiaFirstColor = Color.FromArgb(255, 10, 10, 10)
                    mBAnXiaSecondColor = Color.FromArgb(255, 10, 10, 10)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' Because the three fills are equal-channel greys, the L colours 20, 30 and 10
                    ' are greys too, all far darker than L JinYong 150.
                    mLMoRenColor = Color.FromArgb(255, 20, 20, 20)
                    mLXuanZhongColor = Color.FromArgb(255, 30, 30, 30)
                    mLAnXiaColor = Color.FromArgb(255, 10, 10, 10)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' White T colours sit on 20,20,20 fills. The T colours take the same literal
                    ' values as in most presets; nothing here derives them from the fill.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyNeutralSilveryA uses 153 grey, SilveryB 204 grey and SilveryC the near-white
                ' 249,248,239, so the three Silvery presets get lighter in that order.
                Case BSStylePresets.OnlyNeutralSilveryA
                    '白银深
                    mBMoRenFirstColor = Color.FromArgb(255, 153, 153, 153)
                    mBMoRenSecondColor = Color.FromArgb(255, 153, 153, 153)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 163,163,163 is 153 plus 10 in every channel.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 163, 163, 163)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 163, 163, 163)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 143,143,143 is 153 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 143, 143, 143)
                    mBAnXiaSecondColor = Color.FromArgb(255, 143, 143, 143)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 153 is only 3 per channel above the shared L JinYong 150, so in this
                    ' preset the MoRen and JinYong L colours are close.
                    mLMoRenColor = Color.FromArgb(255, 153, 153, 153)
                    mLXuanZhongColor = Color.FromArgb(255, 163, 163, 163)
                    mLAnXiaColor = Color.FromArgb(255, 143, 143, 143)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' These white T colours sit on a mid-grey fill of 153. As in the other
                    ' presets, they are fixed literals.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The MoRen fill 204,204,204 equals the shared JinYong first colour. The MoRen and
                ' JinYong fills therefore differ only in their second colour (204 against 190) and
                ' in the L colour.
                Case BSStylePresets.OnlyNeutralSilveryB
                    '白银浅
                    mBMoRenFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBMoRenSecondColor = Color.FromArgb(255, 204, 204, 204)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' XuanZhong 214 and, further down, AnXia 194 follow from the base 204 by plus
                    ' and minus 10. No clamping is needed.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 214, 214, 214)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 214, 214, 214)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' AnXia 194,194,194 is 10 below MoRen. It is also 4 above the JinYong second
                    ' colour 190.
                    mBAnXiaFirstColor = Color.FromArgb(255, 194, 194, 194)
                    mBAnXiaSecondColor = Color.FromArgb(255, 194, 194, 194)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 204 is 54 above L JinYong 150, while the MoRen and JinYong fills
                    ' differ by at most 14.
                    mLMoRenColor = Color.FromArgb(255, 204, 204, 204)
                    mLXuanZhongColor = Color.FromArgb(255, 214, 214, 214)
                    mLAnXiaColor = Color.FromArgb(255, 194, 194, 194)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' White T colours on a 204 grey fill. As everywhere, the T colours are
                    ' literals, not computed from the fill.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' XuanZhong is 249,248,239 plus 10 with red and green capped: 259 and 258 both
                ' become 255, giving 255,255,249.
                Case BSStylePresets.OnlyNeutralSilveryC
                    '亮色
                    mBMoRenFirstColor = Color.FromArgb(255, 249, 248, 239)
                    ' Only blue 239 has a full 10 of room below the limit. XuanZhong therefore
                    ' rises by 6 in red, 7 in green and 10 in blue.
                    mBMoRenSecondColor = Color.FromArgb(255, 249, 248, 239)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 255, 249)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 255, 249)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' AnXia 239,238,229 takes the full minus 10 in every channel. Here AnXia sits
                    ' 10 below MoRen, while XuanZhong sits only 6, 7 and 10 above it.
                    mBAnXiaFirstColor = Color.FromArgb(255, 239, 238, 229)
                    mBAnXiaSecondColor = Color.FromArgb(255, 239, 238, 229)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours inherit the same uneven step as the fills: 249,248,239, then
                    ' 255,255,249, then 239,238,229.
                    mLMoRenColor = Color.FromArgb(255, 249, 248, 239)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 255, 249)
                    mLAnXiaColor = Color.FromArgb(255, 239, 238, 229)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' The T colours stay white even on this light fill. They are fixed per Case
                    ' and not chosen from the fill's brightness.
                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyNeutralAshenA, B and C are three Ashen presets in which red is above green
                ' and green is above blue in every fill.
                Case BSStylePresets.OnlyNeutralAshenA
                    '暗褐
                    mBMoRenFirstColor = Color.FromArgb(255, 115, 98, 87)
                    ' The base 115,98,87 is repeated, so the MoRen pair is one colour.
                    mBMoRenSecondColor = Color.FromArgb(255, 115, 98, 87)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 125,108,97 is 115,98,87 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 125, 108, 97)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 125, 108, 97)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 105,88,77 is 115,98,87 minus 10. The channel order red over green over blue
                    ' is kept.
                    mBAnXiaFirstColor = Color.FromArgb(255, 105, 88, 77)
                    mBAnXiaSecondColor = Color.FromArgb(255, 105, 88, 77)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours repeat the three fills: 115,98,87, 125,108,97 and 105,88,77.
                    mLMoRenColor = Color.FromArgb(255, 115, 98, 87)
                    mLXuanZhongColor = Color.FromArgb(255, 125, 108, 97)
                    mLAnXiaColor = Color.FromArgb(255, 105, 88, 77)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyNeutralAshenB uses the base 193,181,170, giving XuanZhong 203,191,180 and
                ' AnXia 183,171,160 with no clamping.
                Case BSStylePresets.OnlyNeutralAshenB
                    '淡褐
                    mBMoRenFirstColor = Color.FromArgb(255, 193, 181, 170)
                    mBMoRenSecondColor = Color.FromArgb(255, 193, 181, 170)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 203,191,180 is 193,181,170 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 203, 191, 180)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 203, 191, 180)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 183,171,160 is 193,181,170 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 183, 171, 160)
                    mBAnXiaSecondColor = Color.FromArgb(255, 183, 171, 160)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours copy the fill values of MoRen, XuanZhong and AnXia in that
                    ' order.
                    mLMoRenColor = Color.FromArgb(255, 193, 181, 170)
                    mLXuanZhongColor = Color.FromArgb(255, 203, 191, 180)
                    mLAnXiaColor = Color.FromArgb(255, 183, 171, 160)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyNeutralAshenC's base 236,227,217 is the lightest of the three Ashen presets.
                ' Its XuanZhong red, 246, is still 9 short of the cap.
                Case BSStylePresets.OnlyNeutralAshenC
                    '白色
                    mBMoRenFirstColor = Color.FromArgb(255, 236, 227, 217)
                    mBMoRenSecondColor = Color.FromArgb(255, 236, 227, 217)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 246,237,227 is the base plus 10, unclamped in every channel.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 246, 237, 227)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 246, 237, 227)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 226,217,207 is 236,227,217 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 226, 217, 207)
                    mBAnXiaSecondColor = Color.FromArgb(255, 226, 217, 207)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours match the fills: 236,227,217, 246,237,227 and 226,217,207.
                    mLMoRenColor = Color.FromArgb(255, 236, 227, 217)
                    mLXuanZhongColor = Color.FromArgb(255, 246, 237, 227)
                    mLAnXiaColor = Color.FromArgb(255, 226, 217, 207)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Text is 50,50,50 instead of white in the three non-JinYong states. JinYong text
                ' keeps the shared 85,85,85.
                Case BSStylePresets.OnlyNeutralWhiteA
                    '松色
                    mBMoRenFirstColor = Color.FromArgb(255, 240, 240, 240)
                    ' 240,240,240 is repeated. With the plus 10 step, XuanZhong reaches 250, which
                    ' leaves 5 below the limit.
                    mBMoRenSecondColor = Color.FromArgb(255, 240, 240, 240)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 250, 250, 250)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 250, 250, 250)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 230,230,230 is 240 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 230, 230, 230)
                    mBAnXiaSecondColor = Color.FromArgb(255, 230, 230, 230)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours are the same three greys as the fills: 240, 250 and 230.
                    mLMoRenColor = Color.FromArgb(255, 240, 240, 240)
                    mLXuanZhongColor = Color.FromArgb(255, 250, 250, 250)
                    mLAnXiaColor = Color.FromArgb(255, 230, 230, 230)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' At 50, these T colours are darker than the JinYong T colour 85. In the
                    ' presets with white T colours, it is the other way round: the non-JinYong T
                    ' colours are lighter than 85.
                    mTMoRenColor = Color.FromArgb(255, 50, 50, 50)
                    mTXuanZhongColor = Color.FromArgb(255, 50, 50, 50)
                    mTAnXiaColor = Color.FromArgb(255, 50, 50, 50)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For OnlyWarmOrangeA, 241,90,36 plus 10 is 251,100,46, with red 4 short of the
                ' cap, and minus 10 is 231,80,26.
                Case BSStylePresets.OnlyWarmOrangeA
                    '单色
                    mBMoRenFirstColor = Color.FromArgb(255, 241, 90, 36)
                    mBMoRenSecondColor = Color.FromArgb(255, 241, 90, 36)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 251,100,46 is 241,90,36 plus 10 in every channel; red lands 4 below 255.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 251, 100, 46)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 251, 100, 46)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 231,80,26 is 241,90,36 minus 10. Blue 36 ends at 26.
                    mBAnXiaFirstColor = Color.FromArgb(255, 231, 80, 26)
                    mBAnXiaSecondColor = Color.FromArgb(255, 231, 80, 26)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours repeat 241,90,36, 251,100,46 and 231,80,26.
                    mLMoRenColor = Color.FromArgb(255, 241, 90, 36)
                    mLXuanZhongColor = Color.FromArgb(255, 251, 100, 46)
                    mLAnXiaColor = Color.FromArgb(255, 231, 80, 26)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Red is capped for XuanZhong: 254 plus 10 becomes 255, giving 255,157,39.
                Case BSStylePresets.OnlyWarmOrangeB
                    '深橙
                    mBMoRenFirstColor = Color.FromArgb(255, 254, 147, 29)
                    ' Red 254 is one below the limit, which is why the XuanZhong red gains only 1
                    ' while green and blue gain 10.
                    mBMoRenSecondColor = Color.FromArgb(255, 254, 147, 29)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 157, 39)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 157, 39)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 244,137,19 is 254,147,29 minus 10. AnXia red moves the full 10, unlike
                    ' XuanZhong red.
                    mBAnXiaFirstColor = Color.FromArgb(255, 244, 137, 19)
                    mBAnXiaSecondColor = Color.FromArgb(255, 244, 137, 19)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours show the same uneven step: red goes 254, 255, 244 while green
                    ' and blue move by 10 each way.
                    mLMoRenColor = Color.FromArgb(255, 254, 147, 29)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 157, 39)
                    mLAnXiaColor = Color.FromArgb(255, 244, 137, 19)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Red is capped for XuanZhong: 252 plus 10 becomes 255, giving 255,219,96.
                Case BSStylePresets.OnlyWarmOrangeC
                    '细橙
                    mBMoRenFirstColor = Color.FromArgb(255, 252, 209, 86)
                    ' In the base 252,209,86, red can rise only 3 before it reaches 255.
                    mBMoRenSecondColor = Color.FromArgb(255, 252, 209, 86)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 219, 96)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 219, 96)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 242,199,76 is the full minus 10 in every channel.
                    mBAnXiaFirstColor = Color.FromArgb(255, 242, 199, 76)
                    mBAnXiaSecondColor = Color.FromArgb(255, 242, 199, 76)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L XuanZhong 255,219,96 carries the capped red, the same as the XuanZhong
                    ' fill.
                    mLMoRenColor = Color.FromArgb(255, 252, 209, 86)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 219, 96)
                    mLAnXiaColor = Color.FromArgb(255, 242, 199, 76)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Red is capped for XuanZhong: 252 plus 10 becomes 255, giving 255,247,43.
                Case BSStylePresets.OnlyWarmOrangeD
                    '金黄
                    mBMoRenFirstColor = Color.FromArgb(255, 252, 237, 33)
                    ' In the base 252,237,33, green 237 plus 10 is 247, still inside the range, so
                    ' red is the only capped channel.
                    mBMoRenSecondColor = Color.FromArgb(255, 252, 237, 33)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 247, 43)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 247, 43)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 242,227,23 is 252,237,33 minus 10. Blue 33 stays positive at 23.
                    mBAnXiaFirstColor = Color.FromArgb(255, 242, 227, 23)
                    mBAnXiaSecondColor = Color.FromArgb(255, 242, 227, 23)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours repeat 252,237,33, 255,247,43 and 242,227,23.
                    mLMoRenColor = Color.FromArgb(255, 252, 237, 33)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 247, 43)
                    mLAnXiaColor = Color.FromArgb(255, 242, 227, 23)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyWarmRedA through OnlyWarmRedE are five red Only presets that use the plain
                ' plus and minus 10 step. None of their bases has a channel above 245 or below 10,
                ' so none needs clamping.
                Case BSStylePresets.OnlyWarmRedA
                    '红标准
                    mBMoRenFirstColor = Color.FromArgb(255, 237, 27, 36)
                    mBMoRenSecondColor = Color.FromArgb(255, 237, 27, 36)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 247,37,46 is 237,27,36 plus 10. Red reaches 247, 8 below the limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 247, 37, 46)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 247, 37, 46)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 227,17,26 is 237,27,36 minus 10. Green 27 is the lowest channel and ends at
                    ' 17.
                    mBAnXiaFirstColor = Color.FromArgb(255, 227, 17, 26)
                    mBAnXiaSecondColor = Color.FromArgb(255, 227, 17, 26)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the fills: 237,27,36, 247,37,46 and 227,17,26.
                    mLMoRenColor = Color.FromArgb(255, 237, 27, 36)
                    mLXuanZhongColor = Color.FromArgb(255, 247, 37, 46)
                    mLAnXiaColor = Color.FromArgb(255, 227, 17, 26)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyWarmRedB uses the base 192,39,44.
                Case BSStylePresets.OnlyWarmRedB
                    '胭红
                    mBMoRenFirstColor = Color.FromArgb(255, 192, 39, 44)
                    mBMoRenSecondColor = Color.FromArgb(255, 192, 39, 44)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 202,49,54 is 192,39,44 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 202, 49, 54)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 202, 49, 54)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 182,29,34 is 192,39,44 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 182, 29, 34)
                    mBAnXiaSecondColor = Color.FromArgb(255, 182, 29, 34)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours are the three fill values of this Case: 192,39,44, 202,49,54
                    ' and 182,29,34.
                    mLMoRenColor = Color.FromArgb(255, 192, 39, 44)
                    mLXuanZhongColor = Color.FromArgb(255, 202, 49, 54)
                    mLAnXiaColor = Color.FromArgb(255, 182, 29, 34)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyWarmRedC uses the base 242,107,107, where green and blue are equal. The plus
                ' and minus 10 step keeps them equal, at 117,117 and at 97,97.
                Case BSStylePresets.OnlyWarmRedC
                    '浅红
                    mBMoRenFirstColor = Color.FromArgb(255, 242, 107, 107)
                    mBMoRenSecondColor = Color.FromArgb(255, 242, 107, 107)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 252,117,117 is the base plus 10; red lands 3 below the cap.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 252, 117, 117)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 252, 117, 117)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 232,97,97 is the base minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 232, 97, 97)
                    mBAnXiaSecondColor = Color.FromArgb(255, 232, 97, 97)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 242, 107, 107)
                    mLXuanZhongColor = Color.FromArgb(255, 252, 117, 117)
                    mLAnXiaColor = Color.FromArgb(255, 232, 97, 97)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyWarmRedD uses the base 224,42,37.
                Case BSStylePresets.OnlyWarmRedD
                    '深红
                    mBMoRenFirstColor = Color.FromArgb(255, 224, 42, 37)
                    mBMoRenSecondColor = Color.FromArgb(255, 224, 42, 37)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 234,52,47 is 224,42,37 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 234, 52, 47)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 234, 52, 47)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 214,32,27 is 224,42,37 minus 10. Blue 37 is the lowest channel and ends at
                    ' 27.
                    mBAnXiaFirstColor = Color.FromArgb(255, 214, 32, 27)
                    mBAnXiaSecondColor = Color.FromArgb(255, 214, 32, 27)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 224, 42, 37)
                    mLXuanZhongColor = Color.FromArgb(255, 234, 52, 47)
                    mLAnXiaColor = Color.FromArgb(255, 214, 32, 27)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' OnlyWarmRedE uses the base 240,61,78.
                Case BSStylePresets.OnlyWarmRedE
                    '火红
                    mBMoRenFirstColor = Color.FromArgb(255, 240, 61, 78)
                    mBMoRenSecondColor = Color.FromArgb(255, 240, 61, 78)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 250,71,88 is 240,61,78 plus 10, leaving red 5 below the limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 250, 71, 88)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 250, 71, 88)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 230,51,68 is 240,61,78 minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 230, 51, 68)
                    mBAnXiaSecondColor = Color.FromArgb(255, 230, 51, 68)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours copy the fills: 240,61,78, 250,71,88 and 230,51,68.
                    mLMoRenColor = Color.FromArgb(255, 240, 61, 78)
                    mLXuanZhongColor = Color.FromArgb(255, 250, 71, 88)
                    mLAnXiaColor = Color.FromArgb(255, 230, 51, 68)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' From here to the end, every preset except ComboBoxListStyle has two different
                ' MoRen colours. Each one's L colours follow its second colour.
                Case BSStylePresets.GradientWarmOrangeF
                    '红苹果
                    mBMoRenFirstColor = Color.FromArgb(255, 225, 244, 193)
                    ' The second colour 237,229,117 differs from the first colour 225,244,193 by
                    ' plus 12, minus 15 and minus 76 per channel. The two ends are not related by
                    ' any fixed step.
                    mBMoRenSecondColor = Color.FromArgb(255, 237, 229, 117)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 235,254,203 is the first colour plus 10. Green 244 lands at 254, one below
                    ' the cap.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 235, 254, 203)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 247, 239, 127)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 215,234,183 and, on the next line, 227,219,107 are both the full minus 10 of
                    ' their MoRen colours.
                    mBAnXiaFirstColor = Color.FromArgb(255, 215, 234, 183)
                    mBAnXiaSecondColor = Color.FromArgb(255, 227, 219, 107)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours track the second colour: 237,229,117, then 247,239,127, then
                    ' 227,219,107.
                    mLMoRenColor = Color.FromArgb(255, 237, 229, 117)
                    mLXuanZhongColor = Color.FromArgb(255, 247, 239, 127)
                    mLAnXiaColor = Color.FromArgb(255, 227, 219, 107)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' GradientWarmOrangeB runs from 237,220,91 to 240,153,26. Red barely changes
                ' across the pair, while green and blue fall.
                Case BSStylePresets.GradientWarmOrangeB
                    'matt
                    mBMoRenFirstColor = Color.FromArgb(255, 237, 220, 91)
                    mBMoRenSecondColor = Color.FromArgb(255, 240, 153, 26)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 247,230,101 and 250,163,36 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 247, 230, 101)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 250, 163, 36)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 227,210,81 and 230,143,16 are the two MoRen colours minus 10. Blue 26 in the
                    ' second colour ends at 16.
                    mBAnXiaFirstColor = Color.FromArgb(255, 227, 210, 81)
                    mBAnXiaSecondColor = Color.FromArgb(255, 230, 143, 16)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen is the second colour 240,153,26. In this Case, 237,220,91 appears
                    ' only in the MoRen first-colour field.
                    mLMoRenColor = Color.FromArgb(255, 240, 153, 26)
                    mLXuanZhongColor = Color.FromArgb(255, 250, 163, 36)
                    mLAnXiaColor = Color.FromArgb(255, 230, 143, 16)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Both ends hit the limits. The second colour 255,129,9 gives XuanZhong 255,139,19
                ' (red capped) and AnXia 245,119,0 (blue 9 minus 10 held at 0).
                Case BSStylePresets.GradientWarmOrangeC
                    '鲜黄
                    mBMoRenFirstColor = Color.FromArgb(255, 255, 197, 53)
                    ' The first colour 255,197,53 also has red at 255, so both XuanZhong colours
                    ' in this preset keep red at 255.
                    mBMoRenSecondColor = Color.FromArgb(255, 255, 129, 9)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 207, 63)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 139, 19)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 245,187,43 is 255,197,53 minus 10. Red drops the full 10 because only the
                    ' plus step can hit the top.
                    mBAnXiaFirstColor = Color.FromArgb(255, 245, 187, 43)
                    mBAnXiaSecondColor = Color.FromArgb(255, 245, 119, 0)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours carry the second colour and its clamped forms: 255,129,9,
                    ' 255,139,19 and 245,119,0.
                    mLMoRenColor = Color.FromArgb(255, 255, 129, 9)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 139, 19)
                    mLAnXiaColor = Color.FromArgb(255, 245, 119, 0)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The first colour 254,192,0 gives XuanZhong 255,202,10 (red capped) and AnXia
                ' 244,182,0 (blue held at 0). The second colour 195,24,0 gives AnXia 185,14,0.
                Case BSStylePresets.GradientWarmOrangeD
                    'Pumpkin
                    mBMoRenFirstColor = Color.FromArgb(255, 254, 192, 0)
                    ' The second colour 195,24,0 already has blue 0, so its AnXia blue stays 0 and
                    ' its XuanZhong blue becomes 10.
                    mBMoRenSecondColor = Color.FromArgb(255, 195, 24, 0)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' In 255,202,10 and, on the next line, 205,34,10, blue goes from 0 to 10 in
                    ' both XuanZhong colours.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 202, 10)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 205, 34, 10)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 244, 182, 0)
                    mBAnXiaSecondColor = Color.FromArgb(255, 185, 14, 0)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 195,24,0 has blue 0. L AnXia, two lines below, keeps that 0, and L
                    ' XuanZhong raises it to 10.
                    mLMoRenColor = Color.FromArgb(255, 195, 24, 0)
                    mLXuanZhongColor = Color.FromArgb(255, 205, 34, 10)
                    mLAnXiaColor = Color.FromArgb(255, 185, 14, 0)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Red is 255 in both colours, so XuanZhong keeps red at 255 while green and blue
                ' rise by 10.
                Case BSStylePresets.GradientWarmOrangeE
                    '金黄
                    mBMoRenFirstColor = Color.FromArgb(255, 255, 203, 51)
                    ' In the second colour 255,180,71, green is lower and blue higher than in the
                    ' first: green goes from 203 to 180 and blue from 51 to 71.
                    mBMoRenSecondColor = Color.FromArgb(255, 255, 180, 71)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 255,213,61 and 255,190,81 raise green and blue by 10 each, with red held at
                    ' 255.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 213, 61)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 190, 81)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' Red 255 drops the full 10 to 245 in both AnXia colours, since only the plus
                    ' step can reach the upper limit.
                    mBAnXiaFirstColor = Color.FromArgb(255, 245, 193, 41)
                    mBAnXiaSecondColor = Color.FromArgb(255, 245, 170, 61)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 255,180,71, then 255,190,81, then
                    ' 245,170,61.
                    mLMoRenColor = Color.FromArgb(255, 255, 180, 71)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 190, 81)
                    mLAnXiaColor = Color.FromArgb(255, 245, 170, 61)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmRedA runs from 228,45,39 to 181,19,24. The second colour is darker
                ' in every channel.
                Case BSStylePresets.GradientWarmRedA
                    '锋红
                    mBMoRenFirstColor = Color.FromArgb(255, 228, 45, 39)
                    mBMoRenSecondColor = Color.FromArgb(255, 181, 19, 24)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 238,55,49 and 191,29,34 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 238, 55, 49)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 191, 29, 34)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 218,35,29 and 171,9,14 are the two MoRen colours minus 10. Green 19 minus 10
                    ' gives 9, still above 0.
                    mBAnXiaFirstColor = Color.FromArgb(255, 218, 35, 29)
                    mBAnXiaSecondColor = Color.FromArgb(255, 171, 9, 14)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours use the second colour 181,19,24 and its steps 191,29,34 and
                    ' 171,9,14.
                    mLMoRenColor = Color.FromArgb(255, 181, 19, 24)
                    mLXuanZhongColor = Color.FromArgb(255, 191, 29, 34)
                    mLAnXiaColor = Color.FromArgb(255, 171, 9, 14)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmRedB runs from 233,55,76 to 211,16,39.
                Case BSStylePresets.GradientWarmRedB
                    '警红
                    mBMoRenFirstColor = Color.FromArgb(255, 233, 55, 76)
                    mBMoRenSecondColor = Color.FromArgb(255, 211, 16, 39)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 243,65,86 and 221,26,49 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 243, 65, 86)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 221, 26, 49)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' Green 16 minus 10 is 6, the lowest value in this Case that comes from a
                    ' subtraction without clamping.
                    mBAnXiaFirstColor = Color.FromArgb(255, 223, 45, 66)
                    mBAnXiaSecondColor = Color.FromArgb(255, 201, 6, 29)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 211,16,39, 221,26,49 and 201,6,29.
                    mLMoRenColor = Color.FromArgb(255, 211, 16, 39)
                    mLXuanZhongColor = Color.FromArgb(255, 221, 26, 49)
                    mLAnXiaColor = Color.FromArgb(255, 201, 6, 29)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' The first colour's red is 255, so XuanZhong keeps it at 255: 255,80,49 gives
                ' 255,90,59.
                Case BSStylePresets.GradientWarmRedC
                    '朝日
                    mBMoRenFirstColor = Color.FromArgb(255, 255, 80, 49)
                    ' In the second colour 222,37,115, blue is far higher than in the first: it
                    ' goes from 49 to 115 across the pair.
                    mBMoRenSecondColor = Color.FromArgb(255, 222, 37, 115)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 90, 59)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 232, 47, 125)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 245,70,39 and 212,27,105 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 245, 70, 39)
                    mBAnXiaSecondColor = Color.FromArgb(255, 212, 27, 105)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour 222,37,115 and its steps 232,47,125
                    ' and 212,27,105.
                    mLMoRenColor = Color.FromArgb(255, 222, 37, 115)
                    mLXuanZhongColor = Color.FromArgb(255, 232, 47, 125)
                    mLAnXiaColor = Color.FromArgb(255, 212, 27, 105)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmRedD runs from 243,90,67 to 235,52,73. The two colours are close in
                ' red and blue and differ mostly in green.
                Case BSStylePresets.GradientWarmRedD
                    '梦幻
                    mBMoRenFirstColor = Color.FromArgb(255, 243, 90, 67)
                    mBMoRenSecondColor = Color.FromArgb(255, 235, 52, 73)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 253,100,77: red 243 reaches 253, two below the cap, so no clamping is
                    ' needed.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 253, 100, 77)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 245, 62, 83)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 233,80,57 and 225,42,63 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 233, 80, 57)
                    mBAnXiaSecondColor = Color.FromArgb(255, 225, 42, 63)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 235,52,73, 245,62,83 and 225,42,63.
                    mLMoRenColor = Color.FromArgb(255, 235, 52, 73)
                    mLXuanZhongColor = Color.FromArgb(255, 245, 62, 83)
                    mLAnXiaColor = Color.FromArgb(255, 225, 42, 63)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' XuanZhong for the first colour caps red: 254,231,185 gives 255,241,195.
                Case BSStylePresets.GradientWarmRedE
                    '纯洁
                    mBMoRenFirstColor = Color.FromArgb(255, 254, 231, 185)
                    ' The pair runs from 254,231,185, where every channel is above 180, to
                    ' 238,70,102.
                    mBMoRenSecondColor = Color.FromArgb(255, 238, 70, 102)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 241, 195)
                    ' 248,80,112 is the second colour 238,70,102 plus 10, with no clamping.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 248, 80, 112)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 244,221,175 and 228,60,92 are the full minus 10 of both MoRen colours.
                    mBAnXiaFirstColor = Color.FromArgb(255, 244, 221, 175)
                    mBAnXiaSecondColor = Color.FromArgb(255, 228, 60, 92)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours use the second colour 238,70,102 and its steps, not the first
                    ' colour.
                    mLMoRenColor = Color.FromArgb(255, 238, 70, 102)
                    mLXuanZhongColor = Color.FromArgb(255, 248, 80, 112)
                    mLAnXiaColor = Color.FromArgb(255, 228, 60, 92)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The first colour 248,87,163 caps to 255,97,173 for XuanZhong. The second colour
                ' 255,88,91 keeps red at 255 for XuanZhong, giving 255,98,101.
                Case BSStylePresets.GradientWarmRedF
                    '樱桃
                    mBMoRenFirstColor = Color.FromArgb(255, 248, 87, 163)
                    ' The second colour 255,88,91 already has red at the limit.
                    mBMoRenSecondColor = Color.FromArgb(255, 255, 88, 91)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 97, 173)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 98, 101)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 238,77,153 and 245,78,81 are the full minus 10 of both MoRen colours.
                    mBAnXiaFirstColor = Color.FromArgb(255, 238, 77, 153)
                    mBAnXiaSecondColor = Color.FromArgb(255, 245, 78, 81)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours are 255,88,91, 255,98,101 and 245,78,81. Red changes only in
                    ' AnXia.
                    mLMoRenColor = Color.FromArgb(255, 255, 88, 91)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 98, 101)
                    mLAnXiaColor = Color.FromArgb(255, 245, 78, 81)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Green 0 stays at 0 for AnXia in both colours. The first colour gives 255,10,139
                ' (red capped from 260) and 240,0,119. The second colour gives 70,10,42 and
                ' 50,0,22.
                Case BSStylePresets.GradientWarmRedG
                    '美艳
                    mBMoRenFirstColor = Color.FromArgb(255, 250, 0, 129)
                    ' The second colour 60,0,32 keeps green at 0, the same as the first colour
                    ' 250,0,129.
                    mBMoRenSecondColor = Color.FromArgb(255, 60, 0, 32)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 10, 139)
                    ' 70,10,42 is 60,0,32 plus 10. Green rises from 0 to 10 in both XuanZhong
                    ' colours.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 70, 10, 42)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 240, 0, 119)
                    mBAnXiaSecondColor = Color.FromArgb(255, 50, 0, 22)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 60,0,32. L AnXia 50,0,22 keeps green at 0, while L XuanZhong raises
                    ' it to 10.
                    mLMoRenColor = Color.FromArgb(255, 60, 0, 32)
                    mLXuanZhongColor = Color.FromArgb(255, 70, 10, 42)
                    mLAnXiaColor = Color.FromArgb(255, 50, 0, 22)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmRedH runs from 237,69,58 to 204,46,62, with blue almost unchanged.
                Case BSStylePresets.GradientWarmRedH
                    '恶作剧
                    mBMoRenFirstColor = Color.FromArgb(255, 237, 69, 58)
                    mBMoRenSecondColor = Color.FromArgb(255, 204, 46, 62)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 247,79,68 and 214,56,72 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 247, 79, 68)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 214, 56, 72)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 227,59,48 and 194,36,52 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 227, 59, 48)
                    mBAnXiaSecondColor = Color.FromArgb(255, 194, 36, 52)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 204,46,62, 214,56,72 and 194,36,52.
                    mLMoRenColor = Color.FromArgb(255, 204, 46, 62)
                    mLXuanZhongColor = Color.FromArgb(255, 214, 56, 72)
                    mLAnXiaColor = Color.FromArgb(255, 194, 36, 52)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Both colours reach the lower limit for AnXia. 0,203,172 gives 0,193,162, and
                ' 2,171,175 gives 0,161,165 because 2 minus 10 is held at 0.
                Case BSStylePresets.GradientWarmGreenA
                    '青绿
                    mBMoRenFirstColor = Color.FromArgb(255, 0, 203, 172)
                    mBMoRenSecondColor = Color.FromArgb(255, 2, 171, 175)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 10,213,182 and 12,181,185: both reds rise the full 10 from 0 and 2, because
                    ' only subtraction can meet the lower limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 10, 213, 182)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 12, 181, 185)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 193, 162)
                    mBAnXiaSecondColor = Color.FromArgb(255, 0, 161, 165)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' L MoRen 2,171,175 gives L AnXia 0,161,165, where red is held at 0, matching
                    ' the AnXia fill.
                    mLMoRenColor = Color.FromArgb(255, 2, 171, 175)
                    mLXuanZhongColor = Color.FromArgb(255, 12, 181, 185)
                    mLAnXiaColor = Color.FromArgb(255, 0, 161, 165)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenB runs from 238,207,65 to 27,161,132. Red falls by 211 across
                ' the pair, the largest single-channel change among the GradientWarmGreen presets.
                Case BSStylePresets.GradientWarmGreenB
                    '极光
                    mBMoRenFirstColor = Color.FromArgb(255, 238, 207, 65)
                    mBMoRenSecondColor = Color.FromArgb(255, 27, 161, 132)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 248,217,75 and 37,171,142 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 248, 217, 75)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 37, 171, 142)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 228,197,55 and 17,151,122 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 228, 197, 55)
                    mBAnXiaSecondColor = Color.FromArgb(255, 17, 151, 122)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 27,161,132, 37,171,142 and
                    ' 17,151,122.
                    mLMoRenColor = Color.FromArgb(255, 27, 161, 132)
                    mLXuanZhongColor = Color.FromArgb(255, 37, 171, 142)
                    mLAnXiaColor = Color.FromArgb(255, 17, 151, 122)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenC runs from 85,179,205 to 53,144,82. Blue drops the most, by
                ' 123.
                Case BSStylePresets.GradientWarmGreenC
                    '清爽
                    mBMoRenFirstColor = Color.FromArgb(255, 85, 179, 205)
                    mBMoRenSecondColor = Color.FromArgb(255, 53, 144, 82)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 95,189,215 and 63,154,92 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 95, 189, 215)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 63, 154, 92)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 75,169,195 and 43,134,72 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 75, 169, 195)
                    mBAnXiaSecondColor = Color.FromArgb(255, 43, 134, 72)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 53, 144, 82)
                    mLXuanZhongColor = Color.FromArgb(255, 63, 154, 92)
                    mLAnXiaColor = Color.FromArgb(255, 43, 134, 72)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenD runs from 177,172,74 to 62,165,92. Green stays within 7
                ' across the pair.
                Case BSStylePresets.GradientWarmGreenD
                    '草绿
                    mBMoRenFirstColor = Color.FromArgb(255, 177, 172, 74)
                    mBMoRenSecondColor = Color.FromArgb(255, 62, 165, 92)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 187,182,84 and 72,175,102 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 187, 182, 84)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 72, 175, 102)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 167,162,64 and 52,155,82 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 167, 162, 64)
                    mBAnXiaSecondColor = Color.FromArgb(255, 52, 155, 82)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 62, 165, 92)
                    mLXuanZhongColor = Color.FromArgb(255, 72, 175, 102)
                    mLAnXiaColor = Color.FromArgb(255, 52, 155, 82)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenE runs from 60,210,174 to 76,185,196. The second colour has
                ' more red and blue than the first and less green.
                Case BSStylePresets.GradientWarmGreenE
                    '水之灵
                    mBMoRenFirstColor = Color.FromArgb(255, 60, 210, 174)
                    mBMoRenSecondColor = Color.FromArgb(255, 76, 185, 196)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 70,220,184 and 86,195,206 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 70, 220, 184)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 86, 195, 206)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 50,200,164 and 66,175,186 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 50, 200, 164)
                    mBAnXiaSecondColor = Color.FromArgb(255, 66, 175, 186)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 76, 185, 196)
                    mLXuanZhongColor = Color.FromArgb(255, 86, 195, 206)
                    mLAnXiaColor = Color.FromArgb(255, 66, 175, 186)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenF runs from 142,245,182 to 31,152,109.
                Case BSStylePresets.GradientWarmGreenF
                    '蓝天
                    mBMoRenFirstColor = Color.FromArgb(255, 142, 245, 182)
                    mBMoRenSecondColor = Color.FromArgb(255, 31, 152, 109)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 152,255,192: green 245 plus 10 is exactly 255, so the limit is reached
                    ' without any clamping.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 152, 255, 192)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 41, 162, 119)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 132,235,172 and 21,142,99 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 132, 235, 172)
                    mBAnXiaSecondColor = Color.FromArgb(255, 21, 142, 99)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 31, 152, 109)
                    mLXuanZhongColor = Color.FromArgb(255, 41, 162, 119)
                    mLAnXiaColor = Color.FromArgb(255, 21, 142, 99)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenG runs from 130,213,204 to 10,82,121.
                Case BSStylePresets.GradientWarmGreenG
                    '极地
                    mBMoRenFirstColor = Color.FromArgb(255, 130, 213, 204)
                    mBMoRenSecondColor = Color.FromArgb(255, 10, 82, 121)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 140,223,214 and 20,92,131 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 140, 223, 214)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 20, 92, 131)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' In 120,203,194 and 0,72,111, the second colour's red 10 minus 10 is exactly
                    ' 0, so no clamping is involved.
                    mBAnXiaFirstColor = Color.FromArgb(255, 120, 203, 194)
                    mBAnXiaSecondColor = Color.FromArgb(255, 0, 72, 111)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 10, 82, 121)
                    mLXuanZhongColor = Color.FromArgb(255, 20, 92, 131)
                    mLAnXiaColor = Color.FromArgb(255, 0, 72, 111)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenH runs from 110,175,127 to 21,80,95.
                Case BSStylePresets.GradientWarmGreenH
                    '咸湿
                    mBMoRenFirstColor = Color.FromArgb(255, 110, 175, 127)
                    mBMoRenSecondColor = Color.FromArgb(255, 21, 80, 95)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 120,185,137 and 31,90,105 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 120, 185, 137)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 31, 90, 105)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 100,165,117 and 11,70,85 are the two MoRen colours minus 10. Red 21 ends at
                    ' 11.
                    mBAnXiaFirstColor = Color.FromArgb(255, 100, 165, 117)
                    mBAnXiaSecondColor = Color.FromArgb(255, 11, 70, 85)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 21, 80, 95)
                    mLXuanZhongColor = Color.FromArgb(255, 31, 90, 105)
                    mLAnXiaColor = Color.FromArgb(255, 11, 70, 85)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' For the second colour's AnXia, blue 4 minus 10 is held at 0, giving 26,87,0.
                Case BSStylePresets.GradientWarmGreenI
                    '小草
                    mBMoRenFirstColor = Color.FromArgb(255, 217, 220, 205)
                    mBMoRenSecondColor = Color.FromArgb(255, 36, 97, 4)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 227,230,215 and 46,107,14 are both MoRen colours plus 10. The low blue 4
                    ' rises to 14.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 227, 230, 215)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 46, 107, 14)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 207, 210, 195)
                    mBAnXiaSecondColor = Color.FromArgb(255, 26, 87, 0)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour 36,97,4, including the clamped L
                    ' AnXia blue of 0.
                    mLMoRenColor = Color.FromArgb(255, 36, 97, 4)
                    mLXuanZhongColor = Color.FromArgb(255, 46, 107, 14)
                    mLAnXiaColor = Color.FromArgb(255, 26, 87, 0)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' The second colour 98,98,98 is a grey, and its XuanZhong and AnXia forms, 108 and
                ' 88, stay grey.
                Case BSStylePresets.GradientWarmGreenJ
                    '检测
                    mBMoRenFirstColor = Color.FromArgb(255, 152, 192, 190)
                    mBMoRenSecondColor = Color.FromArgb(255, 98, 98, 98)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 162,202,200 is the first colour 152,192,190 plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 162, 202, 200)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 108, 108, 108)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 142,182,180 is the first colour minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 142, 182, 180)
                    mBAnXiaSecondColor = Color.FromArgb(255, 88, 88, 88)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours are the greys 98, 108 and 88, following the second colour.
                    mLMoRenColor = Color.FromArgb(255, 98, 98, 98)
                    mLXuanZhongColor = Color.FromArgb(255, 108, 108, 108)
                    mLAnXiaColor = Color.FromArgb(255, 88, 88, 88)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Blue hits 0 in both AnXia colours. 172,207,0 gives 162,197,0, and 125,149,9
                ' gives 115,139,0.
                Case BSStylePresets.GradientWarmGreenK
                    '地狱
                    mBMoRenFirstColor = Color.FromArgb(255, 172, 207, 0)
                    ' The first colour 172,207,0 starts with blue at 0. XuanZhong lifts it to 10,
                    ' while AnXia leaves it at 0.
                    mBMoRenSecondColor = Color.FromArgb(255, 125, 149, 9)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 182,217,10 and 135,159,19 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 182, 217, 10)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 135, 159, 19)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 162, 197, 0)
                    mBAnXiaSecondColor = Color.FromArgb(255, 115, 139, 0)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour 125,149,9, with L AnXia blue held at
                    ' 0.
                    mLMoRenColor = Color.FromArgb(255, 125, 149, 9)
                    mLXuanZhongColor = Color.FromArgb(255, 135, 159, 19)
                    mLAnXiaColor = Color.FromArgb(255, 115, 139, 0)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For the second colour's AnXia, blue 5 minus 10 is held at 0, giving 4,30,0.
                Case BSStylePresets.GradientWarmGreenL
                    '黑夜
                    mBMoRenFirstColor = Color.FromArgb(255, 81, 191, 51)
                    ' The second colour 14,40,5 has all three channels at 40 or below.
                    mBMoRenSecondColor = Color.FromArgb(255, 14, 40, 5)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 91,201,61 and 24,50,15 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 91, 201, 61)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 24, 50, 15)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 71, 181, 41)
                    mBAnXiaSecondColor = Color.FromArgb(255, 4, 30, 0)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 14,40,5, 24,50,15 and 4,30,0.
                    mLMoRenColor = Color.FromArgb(255, 14, 40, 5)
                    mLXuanZhongColor = Color.FromArgb(255, 24, 50, 15)
                    mLAnXiaColor = Color.FromArgb(255, 4, 30, 0)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreenM runs from 218,226,90 to 73,183,73. In the second colour, red
                ' and blue are equal.
                Case BSStylePresets.GradientWarmGreenM
                    '夏天
                    mBMoRenFirstColor = Color.FromArgb(255, 218, 226, 90)
                    mBMoRenSecondColor = Color.FromArgb(255, 73, 183, 73)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 228,236,100 and 83,193,83 are the two MoRen colours plus 10. Red and blue
                    ' stay equal in the second colour.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 228, 236, 100)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 83, 193, 83)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 208,216,80 and 63,173,63 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 208, 216, 80)
                    mBAnXiaSecondColor = Color.FromArgb(255, 63, 173, 63)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 73, 183, 73)
                    mLXuanZhongColor = Color.FromArgb(255, 83, 193, 83)
                    mLAnXiaColor = Color.FromArgb(255, 63, 173, 63)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For the first colour's XuanZhong, green 252 plus 10 is capped, giving
                ' 248,255,184.
                Case BSStylePresets.GradientWarmGreenN
                    '贝壳
                    mBMoRenFirstColor = Color.FromArgb(255, 238, 252, 174)
                    ' The second colour 68,198,172 is far darker in red than the first colour
                    ' 238,252,174, while blue stays almost the same.
                    mBMoRenSecondColor = Color.FromArgb(255, 68, 198, 172)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 248, 255, 184)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 78, 208, 182)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 228,242,164 and 58,188,162 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 228, 242, 164)
                    mBAnXiaSecondColor = Color.FromArgb(255, 58, 188, 162)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour: 68,198,172, 78,208,182 and
                    ' 58,188,162.
                    mLMoRenColor = Color.FromArgb(255, 68, 198, 172)
                    mLXuanZhongColor = Color.FromArgb(255, 78, 208, 182)
                    mLAnXiaColor = Color.FromArgb(255, 58, 188, 162)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' Blue caps for XuanZhong in both colours. 19,215,251 gives 29,225,255, and
                ' 31,162,255 gives 41,172,255.
                Case BSStylePresets.GradientWarmBuleA
                    '淡蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 19, 215, 251)
                    mBMoRenSecondColor = Color.FromArgb(255, 31, 162, 255)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 29, 225, 255)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 41, 172, 255)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' In 9,205,241 and 21,152,245, red 19 minus 10 gives 9, just above the lower
                    ' limit.
                    mBAnXiaFirstColor = Color.FromArgb(255, 9, 205, 241)
                    mBAnXiaSecondColor = Color.FromArgb(255, 21, 152, 245)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour, including the capped L XuanZhong
                    ' blue of 255.
                    mLMoRenColor = Color.FromArgb(255, 31, 162, 255)
                    mLXuanZhongColor = Color.FromArgb(255, 41, 172, 255)
                    mLAnXiaColor = Color.FromArgb(255, 21, 152, 245)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleB runs from 227,234,199, where every channel is high, to
                ' 45,193,228, which keeps high green and blue.
                Case BSStylePresets.GradientWarmBuleB
                    '水晶蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 227, 234, 199)
                    mBMoRenSecondColor = Color.FromArgb(255, 45, 193, 228)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' In 237,244,209 and 55,203,238, the plus 10 step leaves every channel at
                    ' least 11 below the limit.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 237, 244, 209)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 55, 203, 238)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 217,224,189 and 35,183,218 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 217, 224, 189)
                    mBAnXiaSecondColor = Color.FromArgb(255, 35, 183, 218)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 45, 193, 228)
                    mLXuanZhongColor = Color.FromArgb(255, 55, 203, 238)
                    mLAnXiaColor = Color.FromArgb(255, 35, 183, 218)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleC runs from 37,196,219 to 80,79,160. Green drops by 117 while
                ' red rises by 43.
                Case BSStylePresets.GradientWarmBuleC
                    '豆青
                    mBMoRenFirstColor = Color.FromArgb(255, 37, 196, 219)
                    mBMoRenSecondColor = Color.FromArgb(255, 80, 79, 160)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 47,206,229 and 90,89,170 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 47, 206, 229)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 90, 89, 170)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 27,186,209 and 70,69,150 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 27, 186, 209)
                    mBAnXiaSecondColor = Color.FromArgb(255, 70, 69, 150)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 80, 79, 160)
                    mLXuanZhongColor = Color.FromArgb(255, 90, 89, 170)
                    mLAnXiaColor = Color.FromArgb(255, 70, 69, 150)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleD runs from 54,137,199 to 115,116,191. Blue stays within 8
                ' across the pair.
                Case BSStylePresets.GradientWarmBuleD
                    '紫罗兰蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 54, 137, 199)
                    mBMoRenSecondColor = Color.FromArgb(255, 115, 116, 191)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 64,147,209 and 125,126,201 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 64, 147, 209)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 125, 126, 201)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 44,127,189 and 105,106,181 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 44, 127, 189)
                    mBAnXiaSecondColor = Color.FromArgb(255, 105, 106, 181)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 115, 116, 191)
                    mLXuanZhongColor = Color.FromArgb(255, 125, 126, 201)
                    mLAnXiaColor = Color.FromArgb(255, 105, 106, 181)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The first colour hits both limits. 1,209,255 gives XuanZhong 11,219,255 (blue
                ' capped) and AnXia 0,199,245 (red held at 0).
                Case BSStylePresets.GradientWarmBuleE
                    '可口可乐蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 1, 209, 255)
                    mBMoRenSecondColor = Color.FromArgb(255, 56, 125, 214)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 11, 219, 255)
                    ' 66,135,224 is the second colour 56,125,214 plus 10. Only the first colour
                    ' needs clamping in this preset.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 66, 135, 224)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 199, 245)
                    ' 46,115,204 is the second colour minus 10, with no channel near zero.
                    mBAnXiaSecondColor = Color.FromArgb(255, 46, 115, 204)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 56, 125, 214)
                    mLXuanZhongColor = Color.FromArgb(255, 66, 135, 224)
                    mLAnXiaColor = Color.FromArgb(255, 46, 115, 204)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' Red is 0 and blue is 255 in both colours. XuanZhong raises red to 10 and keeps
                ' blue at 255. AnXia keeps red at 0 and lowers blue to 245.
                Case BSStylePresets.GradientWarmBuleF
                    '初音蓝
                    mBMoRenFirstColor = Color.FromArgb(255, 0, 197, 255)
                    ' The two colours share red 0 and blue 255, so they differ only in green, 197
                    ' against 117.
                    mBMoRenSecondColor = Color.FromArgb(255, 0, 117, 255)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 10, 207, 255)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 10, 127, 255)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 187, 245)
                    mBAnXiaSecondColor = Color.FromArgb(255, 0, 107, 245)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours 0,117,255, 10,127,255 and 0,107,245 show the same clamping as
                    ' the fills: red rises only for XuanZhong, and blue falls only for AnXia.
                    mLMoRenColor = Color.FromArgb(255, 0, 117, 255)
                    mLXuanZhongColor = Color.FromArgb(255, 10, 127, 255)
                    mLAnXiaColor = Color.FromArgb(255, 0, 107, 245)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleG runs from 51,149,215 to 45,65,85. Red changes by only 6 across
                ' the pair.
                Case BSStylePresets.GradientWarmBuleG
                    '惨淡
                    mBMoRenFirstColor = Color.FromArgb(255, 51, 149, 215)
                    mBMoRenSecondColor = Color.FromArgb(255, 45, 65, 85)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 61,159,225 and 55,75,95 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 61, 159, 225)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 55, 75, 95)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 41,139,205 and 35,55,75 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 41, 139, 205)
                    mBAnXiaSecondColor = Color.FromArgb(255, 35, 55, 75)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 45, 65, 85)
                    mLXuanZhongColor = Color.FromArgb(255, 55, 75, 95)
                    mLAnXiaColor = Color.FromArgb(255, 35, 55, 75)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For the first colour's AnXia, red 2 minus 10 is held at 0, giving 0,81,141.
                Case BSStylePresets.GradientWarmBuleH
                    '深夜
                    mBMoRenFirstColor = Color.FromArgb(255, 2, 91, 151)
                    ' In the second colour 52,56,149, blue is almost the same as in the first
                    ' colour, 151 against 149.
                    mBMoRenSecondColor = Color.FromArgb(255, 52, 56, 149)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' In 12,101,161 and 62,66,159, red 2 rises the full 10 to 12. Only the AnXia
                    ' step reaches the lower limit here.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 12, 101, 161)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 62, 66, 159)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 81, 141)
                    mBAnXiaSecondColor = Color.FromArgb(255, 42, 46, 139)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 52, 56, 149)
                    mLXuanZhongColor = Color.FromArgb(255, 62, 66, 159)
                    mLAnXiaColor = Color.FromArgb(255, 42, 46, 139)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' GradientWarmBuleI runs from 42,81,151 to 30,60,114. The second colour is lower
                ' in every channel.
                Case BSStylePresets.GradientWarmBuleI
                    '橄榄
                    mBMoRenFirstColor = Color.FromArgb(255, 42, 81, 151)
                    mBMoRenSecondColor = Color.FromArgb(255, 30, 60, 114)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 52,91,161 and 40,70,124 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 52, 91, 161)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 40, 70, 124)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 32,71,141 and 20,50,104 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 32, 71, 141)
                    mBAnXiaSecondColor = Color.FromArgb(255, 20, 50, 104)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 30, 60, 114)
                    mLXuanZhongColor = Color.FromArgb(255, 40, 70, 124)
                    mLAnXiaColor = Color.FromArgb(255, 20, 50, 104)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleJ runs from 75,121,161 to 41,64,84.
                Case BSStylePresets.GradientWarmBuleJ
                    '颓废
                    mBMoRenFirstColor = Color.FromArgb(255, 75, 121, 161)
                    mBMoRenSecondColor = Color.FromArgb(255, 41, 64, 84)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 85,131,171 and 51,74,94 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 85, 131, 171)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 51, 74, 94)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 65,111,151 and 31,54,74 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 65, 111, 151)
                    mBAnXiaSecondColor = Color.FromArgb(255, 31, 54, 74)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 41, 64, 84)
                    mLXuanZhongColor = Color.FromArgb(255, 51, 74, 94)
                    mLAnXiaColor = Color.FromArgb(255, 31, 54, 74)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleK runs from 192,222,227 to 78,162,176.
                Case BSStylePresets.GradientWarmBuleK
                    '纸上谈兵
                    mBMoRenFirstColor = Color.FromArgb(255, 192, 222, 227)
                    mBMoRenSecondColor = Color.FromArgb(255, 78, 162, 176)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 202,232,237 and 88,172,186 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 202, 232, 237)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 88, 172, 186)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 182,212,217 and 68,152,166 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 182, 212, 217)
                    mBAnXiaSecondColor = Color.FromArgb(255, 68, 152, 166)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 78, 162, 176)
                    mLXuanZhongColor = Color.FromArgb(255, 88, 172, 186)
                    mLAnXiaColor = Color.FromArgb(255, 68, 152, 166)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The first colour 4,208,253 gives XuanZhong 14,218,255 (blue capped from 263) and
                ' AnXia 0,198,243 (red held at 0).
                Case BSStylePresets.GradientWarmBuleL
                    '深水
                    mBMoRenFirstColor = Color.FromArgb(255, 4, 208, 253)
                    ' In the second colour 141,143,174, the three channels lie within 33 of each
                    ' other.
                    mBMoRenSecondColor = Color.FromArgb(255, 141, 143, 174)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 14, 218, 255)
                    ' 151,153,184 is the second colour plus 10.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 151, 153, 184)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 0, 198, 243)
                    ' 131,133,164 is the second colour minus 10.
                    mBAnXiaSecondColor = Color.FromArgb(255, 131, 133, 164)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 141, 143, 174)
                    mLXuanZhongColor = Color.FromArgb(255, 151, 153, 184)
                    mLAnXiaColor = Color.FromArgb(255, 131, 133, 164)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleM runs from 58,122,212 to 58,97,118. Red is 58 in both colours,
                ' so in each state the pair keeps equal reds: 68 and 68 for XuanZhong, 48 and 48
                ' for AnXia.
                Case BSStylePresets.GradientWarmBuleM
                    '宝彩
                    mBMoRenFirstColor = Color.FromArgb(255, 58, 122, 212)
                    mBMoRenSecondColor = Color.FromArgb(255, 58, 97, 118)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 68,132,222 and 68,107,128 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 68, 132, 222)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 68, 107, 128)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 48,112,202 and 48,87,108 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 48, 112, 202)
                    mBAnXiaSecondColor = Color.FromArgb(255, 48, 87, 108)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 58, 97, 118)
                    mLXuanZhongColor = Color.FromArgb(255, 68, 107, 128)
                    mLAnXiaColor = Color.FromArgb(255, 48, 87, 108)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmBuleN runs from 75,159,173 to 44,64,81.
                Case BSStylePresets.GradientWarmBuleN
                    '清晨
                    mBMoRenFirstColor = Color.FromArgb(255, 75, 159, 173)
                    mBMoRenSecondColor = Color.FromArgb(255, 44, 64, 81)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 85,169,183 and 54,74,91 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 85, 169, 183)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 54, 74, 91)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 65,149,163 and 34,54,71 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 65, 149, 163)
                    mBAnXiaSecondColor = Color.FromArgb(255, 34, 54, 71)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 44, 64, 81)
                    mLXuanZhongColor = Color.FromArgb(255, 54, 74, 91)
                    mLAnXiaColor = Color.FromArgb(255, 34, 54, 71)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)



                ' For the first colour's XuanZhong, blue is already 255 and stays there, giving
                ' 228,45,255.
                Case BSStylePresets.GradientWarmPurpleA
                    '紫
                    mBMoRenFirstColor = Color.FromArgb(255, 218, 35, 255)
                    ' The second colour is 153,51,239. The first colour 218,35,255 already has
                    ' blue at 255.
                    mBMoRenSecondColor = Color.FromArgb(255, 153, 51, 239)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 228, 45, 255)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 163, 61, 249)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' In 208,25,245 and 143,41,229, AnXia blue drops the full 10, from 255 to 245
                    ' and from 239 to 229.
                    mBAnXiaFirstColor = Color.FromArgb(255, 208, 25, 245)
                    mBAnXiaSecondColor = Color.FromArgb(255, 143, 41, 229)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 153, 51, 239)
                    mLXuanZhongColor = Color.FromArgb(255, 163, 61, 249)
                    mLAnXiaColor = Color.FromArgb(255, 143, 41, 229)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleB runs from 71,117,230 to 140,85,233. Blue barely changes,
                ' while red almost doubles.
                Case BSStylePresets.GradientWarmPurpleB
                    '优雅紫
                    mBMoRenFirstColor = Color.FromArgb(255, 71, 117, 230)
                    mBMoRenSecondColor = Color.FromArgb(255, 140, 85, 233)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' In 81,127,240 and 150,95,243, blue 233 plus 10 is 243, still 12 below the
                    ' cap.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 81, 127, 240)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 150, 95, 243)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 61,107,220 and 130,75,223 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 61, 107, 220)
                    mBAnXiaSecondColor = Color.FromArgb(255, 130, 75, 223)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 140, 85, 233)
                    mLXuanZhongColor = Color.FromArgb(255, 150, 95, 243)
                    mLAnXiaColor = Color.FromArgb(255, 130, 75, 223)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleC runs from 184,147,214 to 142,166,219.
                Case BSStylePresets.GradientWarmPurpleC
                    '淡紫
                    mBMoRenFirstColor = Color.FromArgb(255, 184, 147, 214)
                    mBMoRenSecondColor = Color.FromArgb(255, 142, 166, 219)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 194,157,224 and 152,176,229 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 194, 157, 224)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 152, 176, 229)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 174,137,204 and 132,156,209 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 174, 137, 204)
                    mBAnXiaSecondColor = Color.FromArgb(255, 132, 156, 209)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 142, 166, 219)
                    mLXuanZhongColor = Color.FromArgb(255, 152, 176, 229)
                    mLAnXiaColor = Color.FromArgb(255, 132, 156, 209)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleD runs from 156,80,187 to 111,72,170.
                Case BSStylePresets.GradientWarmPurpleD
                    '丁香
                    mBMoRenFirstColor = Color.FromArgb(255, 156, 80, 187)
                    mBMoRenSecondColor = Color.FromArgb(255, 111, 72, 170)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 166,90,197 and 121,82,180 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 166, 90, 197)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 121, 82, 180)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 146,70,177 and 101,62,160 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 146, 70, 177)
                    mBAnXiaSecondColor = Color.FromArgb(255, 101, 62, 160)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 111, 72, 170)
                    mLXuanZhongColor = Color.FromArgb(255, 121, 82, 180)
                    mLAnXiaColor = Color.FromArgb(255, 101, 62, 160)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleE runs from 99,64,164 to 44,10,72.
                Case BSStylePresets.GradientWarmPurpleE
                    '深紫
                    mBMoRenFirstColor = Color.FromArgb(255, 99, 64, 164)
                    mBMoRenSecondColor = Color.FromArgb(255, 44, 10, 72)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 109,74,174 and 54,20,82 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 109, 74, 174)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 54, 20, 82)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' In 89,54,154 and 34,0,62, green 10 minus 10 is exactly 0, so no clamping is
                    ' involved.
                    mBAnXiaFirstColor = Color.FromArgb(255, 89, 54, 154)
                    mBAnXiaSecondColor = Color.FromArgb(255, 34, 0, 62)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 44, 10, 72)
                    mLXuanZhongColor = Color.FromArgb(255, 54, 20, 82)
                    mLAnXiaColor = Color.FromArgb(255, 34, 0, 62)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)


                ' The second colour 247,4,254 hits both limits. XuanZhong is 255,14,255 (red and
                ' blue capped) and AnXia is 237,0,244 (green held at 0).
                Case BSStylePresets.GradientWarmPurpleF
                    '草上紫
                    mBMoRenFirstColor = Color.FromArgb(255, 11, 209, 224)
                    ' In the first colour 11,209,224, AnXia red 1 comes from 11 minus 10 without
                    ' clamping.
                    mBMoRenSecondColor = Color.FromArgb(255, 247, 4, 254)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 21,219,234 is the first colour plus 10, with no channel reaching 255.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 21, 219, 234)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 255, 14, 255)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 1, 199, 214)
                    mBAnXiaSecondColor = Color.FromArgb(255, 237, 0, 244)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours follow the second colour and its clamped forms: 247,4,254,
                    ' 255,14,255 and 237,0,244.
                    mLMoRenColor = Color.FromArgb(255, 247, 4, 254)
                    mLXuanZhongColor = Color.FromArgb(255, 255, 14, 255)
                    mLAnXiaColor = Color.FromArgb(255, 237, 0, 244)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleG runs from 103,58,183 to 81,45,168.
                Case BSStylePresets.GradientWarmPurpleG
                    '高贵紫
                    mBMoRenFirstColor = Color.FromArgb(255, 103, 58, 183)
                    mBMoRenSecondColor = Color.FromArgb(255, 81, 45, 168)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 113,68,193 and 91,55,178 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 113, 68, 193)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 91, 55, 178)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 93,48,173 and 71,35,158 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 93, 48, 173)
                    mBAnXiaSecondColor = Color.FromArgb(255, 71, 35, 158)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 81, 45, 168)
                    mLXuanZhongColor = Color.FromArgb(255, 91, 55, 178)
                    mLAnXiaColor = Color.FromArgb(255, 71, 35, 158)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For the first colour's XuanZhong, blue 251 plus 10 is capped, giving 168,77,255.
                Case BSStylePresets.GradientWarmPurpleH
                    '水之味
                    mBMoRenFirstColor = Color.FromArgb(255, 158, 67, 251)
                    ' The second colour is 107,49,148. Only the first colour needs clamping in
                    ' this preset.
                    mBMoRenSecondColor = Color.FromArgb(255, 107, 49, 148)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 168, 77, 255)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 117, 59, 158)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 148,57,241 and 97,39,138 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 148, 57, 241)
                    mBAnXiaSecondColor = Color.FromArgb(255, 97, 39, 138)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 107, 49, 148)
                    mLXuanZhongColor = Color.FromArgb(255, 117, 59, 158)
                    mLAnXiaColor = Color.FromArgb(255, 97, 39, 138)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleI runs from 206,78,213 to 131,77,155. Green stays within 1
                ' across the pair.
                Case BSStylePresets.GradientWarmPurpleI
                    '紫藤
                    mBMoRenFirstColor = Color.FromArgb(255, 206, 78, 213)
                    mBMoRenSecondColor = Color.FromArgb(255, 131, 77, 155)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 216,88,223 and 141,87,165 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 216, 88, 223)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 141, 87, 165)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 196,68,203 and 121,67,145 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 196, 68, 203)
                    mBAnXiaSecondColor = Color.FromArgb(255, 121, 67, 145)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 131, 77, 155)
                    mLXuanZhongColor = Color.FromArgb(255, 141, 87, 165)
                    mLAnXiaColor = Color.FromArgb(255, 121, 67, 145)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' The first colour 253,0,203 gives XuanZhong 255,10,213 (red capped) and AnXia
                ' 243,0,193 (green held at 0).
                Case BSStylePresets.GradientWarmPurpleJ
                    '高深紫
                    mBMoRenFirstColor = Color.FromArgb(255, 253, 0, 203)
                    ' The second colour 56,49,154 needs no clamping, unlike the first colour.
                    mBMoRenSecondColor = Color.FromArgb(255, 56, 49, 154)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    mBXuanZhongFirstColor = Color.FromArgb(255, 255, 10, 213)
                    ' 66,59,164 is the second colour plus 10.
                    mBXuanZhongSecondColor = Color.FromArgb(255, 66, 59, 164)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 243, 0, 193)
                    ' 46,39,144 is the second colour minus 10.
                    mBAnXiaSecondColor = Color.FromArgb(255, 46, 39, 144)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 56, 49, 154)
                    mLXuanZhongColor = Color.FromArgb(255, 66, 59, 164)
                    mLAnXiaColor = Color.FromArgb(255, 46, 39, 144)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' For the second colour's AnXia, green 9 minus 10 is held at 0, giving 38,0,58.
                Case BSStylePresets.GradientWarmPurpleK
                    '暗黑紫
                    mBMoRenFirstColor = Color.FromArgb(255, 65, 41, 90)
                    ' The first colour 65,41,90 needs no clamping either way.
                    mBMoRenSecondColor = Color.FromArgb(255, 48, 9, 68)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 75,51,100 and 58,19,78 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 75, 51, 100)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 58, 19, 78)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    mBAnXiaFirstColor = Color.FromArgb(255, 55, 31, 80)
                    mBAnXiaSecondColor = Color.FromArgb(255, 38, 0, 58)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 48, 9, 68)
                    mLXuanZhongColor = Color.FromArgb(255, 58, 19, 78)
                    mLAnXiaColor = Color.FromArgb(255, 38, 0, 58)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmPurpleL runs from 211,107,119 to 60,29,113. Blue is almost the same
                ' at both ends.
                Case BSStylePresets.GradientWarmPurpleL
                    '异色外星紫
                    mBMoRenFirstColor = Color.FromArgb(255, 211, 107, 119)
                    mBMoRenSecondColor = Color.FromArgb(255, 60, 29, 113)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 221,117,129 and 70,39,123 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 221, 117, 129)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 70, 39, 123)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 201,97,109 and 50,19,103 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 201, 97, 109)
                    mBAnXiaSecondColor = Color.FromArgb(255, 50, 19, 103)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 60, 29, 113)
                    mLXuanZhongColor = Color.FromArgb(255, 70, 39, 123)
                    mLAnXiaColor = Color.FromArgb(255, 50, 19, 103)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyA runs from 175,155,144 to 97,57,20.
                Case BSStylePresets.GradientWarmGreyA
                    '银色渐变灰
                    mBMoRenFirstColor = Color.FromArgb(255, 175, 155, 144)
                    mBMoRenSecondColor = Color.FromArgb(255, 97, 57, 20)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 185,165,154 and 107,67,30 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 185, 165, 154)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 107, 67, 30)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' In 165,145,134 and 87,47,10, blue 20 minus 10 lands on 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 165, 145, 134)
                    mBAnXiaSecondColor = Color.FromArgb(255, 87, 47, 10)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 97, 57, 20)
                    mLXuanZhongColor = Color.FromArgb(255, 107, 67, 30)
                    mLAnXiaColor = Color.FromArgb(255, 87, 47, 10)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyB runs from 225,227,183 to 66,61,75.
                Case BSStylePresets.GradientWarmGreyB
                    '午夜风景
                    mBMoRenFirstColor = Color.FromArgb(255, 225, 227, 183)
                    mBMoRenSecondColor = Color.FromArgb(255, 66, 61, 75)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 235,237,193 and 76,71,85 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 235, 237, 193)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 76, 71, 85)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 215,217,173 and 56,51,65 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 215, 217, 173)
                    mBAnXiaSecondColor = Color.FromArgb(255, 56, 51, 65)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 66, 61, 75)
                    mLXuanZhongColor = Color.FromArgb(255, 76, 71, 85)
                    mLAnXiaColor = Color.FromArgb(255, 56, 51, 65)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyC runs from 142,137,167 to 33,30,46.
                Case BSStylePresets.GradientWarmGreyC
                    '夜空
                    mBMoRenFirstColor = Color.FromArgb(255, 142, 137, 167)
                    mBMoRenSecondColor = Color.FromArgb(255, 33, 30, 46)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 152,147,177 and 43,40,56 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 152, 147, 177)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 43, 40, 56)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 132,127,157 and 23,20,36 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 132, 127, 157)
                    mBAnXiaSecondColor = Color.FromArgb(255, 23, 20, 36)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 33, 30, 46)
                    mLXuanZhongColor = Color.FromArgb(255, 43, 40, 56)
                    mLAnXiaColor = Color.FromArgb(255, 23, 20, 36)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyD runs from 129,143,148 to 41,50,73.
                Case BSStylePresets.GradientWarmGreyD
                    '烟雾
                    mBMoRenFirstColor = Color.FromArgb(255, 129, 143, 148)
                    mBMoRenSecondColor = Color.FromArgb(255, 41, 50, 73)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 139,153,158 and 51,60,83 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 139, 153, 158)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 51, 60, 83)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 119,133,138 and 31,40,63 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 119, 133, 138)
                    mBAnXiaSecondColor = Color.FromArgb(255, 31, 40, 63)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 41, 50, 73)
                    mLXuanZhongColor = Color.FromArgb(255, 51, 60, 83)
                    mLAnXiaColor = Color.FromArgb(255, 31, 40, 63)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyE runs from 95,107,135 to 64,77,108. It is the closest pair
                ' among the GradientWarmGrey presets, at most 31 apart in any channel.
                Case BSStylePresets.GradientWarmGreyE
                    '蓝黑渐离
                    mBMoRenFirstColor = Color.FromArgb(255, 95, 107, 135)
                    mBMoRenSecondColor = Color.FromArgb(255, 64, 77, 108)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 105,117,145 and 74,87,118 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 105, 117, 145)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 74, 87, 118)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 85,97,125 and 54,67,98 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 85, 97, 125)
                    mBAnXiaSecondColor = Color.FromArgb(255, 54, 67, 98)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 64, 77, 108)
                    mLXuanZhongColor = Color.FromArgb(255, 74, 87, 118)
                    mLAnXiaColor = Color.FromArgb(255, 54, 67, 98)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyF runs from 145,139,150 to 51,26,60.
                Case BSStylePresets.GradientWarmGreyF
                    '坏人
                    mBMoRenFirstColor = Color.FromArgb(255, 145, 139, 150)
                    mBMoRenSecondColor = Color.FromArgb(255, 51, 26, 60)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 155,149,160 and 61,36,70 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 155, 149, 160)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 61, 36, 70)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 135,129,140 and 41,16,50 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 135, 129, 140)
                    mBAnXiaSecondColor = Color.FromArgb(255, 41, 16, 50)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 51, 26, 60)
                    mLXuanZhongColor = Color.FromArgb(255, 61, 36, 70)
                    mLAnXiaColor = Color.FromArgb(255, 41, 16, 50)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' GradientWarmGreyG runs from 230,202,191 to 103,114,165. Red is the highest
                ' channel in the first colour and blue the highest in the second.
                Case BSStylePresets.GradientWarmGreyG
                    '牛仔
                    mBMoRenFirstColor = Color.FromArgb(255, 230, 202, 191)
                    mBMoRenSecondColor = Color.FromArgb(255, 103, 114, 165)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' 240,212,201 and 113,124,175 are the two MoRen colours plus 10.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 240, 212, 201)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 113, 124, 175)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' 220,192,181 and 93,104,155 are the two MoRen colours minus 10.
                    mBAnXiaFirstColor = Color.FromArgb(255, 220, 192, 181)
                    mBAnXiaSecondColor = Color.FromArgb(255, 93, 104, 155)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    mLMoRenColor = Color.FromArgb(255, 103, 114, 165)
                    mLXuanZhongColor = Color.FromArgb(255, 113, 124, 175)
                    mLAnXiaColor = Color.FromArgb(255, 93, 104, 155)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    mTMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mTXuanZhongColor = Color.FromArgb(255, 255, 255, 255)
                    mTAnXiaColor = Color.FromArgb(255, 255, 255, 255)
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)

                ' This preset does not follow the plus and minus 10 pattern. MoRen is 255,255,255,
                ' and adding 10 would cap back to 255, leaving XuanZhong equal to MoRen. Instead
                ' XuanZhong is 240 (minus 15) and AnXia is 235 (minus 20), both darker. Text is
                ' black in the three non-JinYong states, and JinYong text keeps the shared
                ' 85,85,85.
                Case BSStylePresets.ComboBoxListStyle
                    'ComboBox
                    mBMoRenFirstColor = Color.FromArgb(255, 255, 255, 255)
                    ' Both MoRen colours are 255,255,255, so MoRen is plain opaque white across
                    ' the whole pair.
                    mBMoRenSecondColor = Color.FromArgb(255, 255, 255, 255)
                    mBMoRenFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBMoRenPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
                    ' Both XuanZhong colours are 240,240,240, so XuanZhong is a solid grey. It
                    ' still uses the shared three-stop factors and positions.
                    mBXuanZhongFirstColor = Color.FromArgb(255, 240, 240, 240)
                    mBXuanZhongSecondColor = Color.FromArgb(255, 240, 240, 240)
                    mBXuanZhongFactors = {0F, 0.7F, 1.5F}
                    mBXuanZhongPositions = {0F, 0.6F, 1.0F}
                    ' AnXia 235,235,235 is only 5 below XuanZhong, a smaller gap than the 20
                    ' between XuanZhong and AnXia in presets that use the plus and minus 10 step.
                    mBAnXiaFirstColor = Color.FromArgb(255, 235, 235, 235)
                    mBAnXiaSecondColor = Color.FromArgb(255, 235, 235, 235)
                    mBAnXiaFactors = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
                    mBAnXiaPositions = {0F, 0.3F, 0.6F, 0.8F, 1.0F}
                    mBJinYongFirstColor = Color.FromArgb(255, 204, 204, 204)
                    mBJinYongSecondColor = Color.FromArgb(255, 190, 190, 190)
                    mBJinYongFactors = {0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
                    mBJinYongPositions = {0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

                    ' The L colours 255, 240 and 235 match the three fills. L JinYong stays at the
                    ' shared 150.
                    mLMoRenColor = Color.FromArgb(255, 255, 255, 255)
                    mLXuanZhongColor = Color.FromArgb(255, 240, 240, 240)
                    mLAnXiaColor = Color.FromArgb(255, 235, 235, 235)
                    mLJinYongColor = Color.FromArgb(255, 150, 150, 150)

                    ' The T colour is black, 0,0,0 with alpha 255, on a white MoRen fill.
                    mTMoRenColor = Color.FromArgb(255, 0, 0, 0)
                    mTXuanZhongColor = Color.FromArgb(255, 0, 0, 0)
                    mTAnXiaColor = Color.FromArgb(255, 0, 0, 0)
                    ' JinYong T at 85 is the only non-black T colour in this Case.
                    mTJinYongColor = Color.FromArgb(255, 85, 85, 85)
            End Select
        End Sub


#End Region

    End Class


End Namespace
