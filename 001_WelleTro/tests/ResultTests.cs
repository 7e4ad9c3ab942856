/*
 * Builds one Result from fixed four-pixel data and checks how it slices, derives and resets its
 * lists, then how FileOperations names and writes the results. Each test calls Measured() for a
 * fresh object, so no state is shared between tests.
 */
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using Xunit;

namespace WelleTro.Tests
{
    public class ResultTests
    {
        // 4 pixels, the first one not usable (as on an SDCM4): pixstart 1, 3 usable pixels.
        private static Result Measured()
        {
            // GetRange(pixstart, totalpix) takes indices 1 to 3, dropping the 99 at index 0.
            Result r = new Result { pixstart = 1, totalpix = 3 };
            r.putDarkResult(new List<uint> { 99, 10, 20, 30 });
            r.putLightResult(new List<uint> { 99, 50, 60, 70 });
            // Uses the first light {50,60,70} less dark {10,20,30}, giving 40 for each pixel.
            r.putReferenceResult();
            // Replaces Light before putSampleResult, which divides by the Reference already
            // computed.
            r.putLightResult(new List<uint> { 99, 30, 40, 70 });
            r.putSampleResult();
            return r;
        }

        [Fact]
        public void DarkAndLightKeepOnlyTheUsablePixels()
        {
            Result r = Measured();
            Assert.Equal(new uint[] { 10, 20, 30 }, r.Dark);
            Assert.Equal(new uint[] { 30, 40, 70 }, r.Light);
        }

        [Fact]
        public void ReferenceIsLightLessDark()
        {
            Assert.Equal(new double[] { 40, 40, 40 }, Measured().Reference);
        }

        [Fact]
        public void SampleIsSampleLightLessDarkAgainstReference()
        {
            // Traced: (30-10)/40=0.5, (40-20)/40=0.5, (70-30)/40=1.0.
            Assert.Equal(new double[] { 0.5, 0.5, 1.0 }, Measured().Sample);
        }

        [Fact]
        public void PutNewStartEmptiesAll()
        {
            Result r = Measured();
            r.putNewStart();
            Assert.Empty(r.Dark);
            Assert.Empty(r.Light);
            Assert.Empty(r.Reference);
            Assert.Empty(r.Sample);
        }

        [Fact]
        public void FilenameHasTypeSerialTimeAndExtension()
        {
            // The trailing space in "1234 " is trimmed away.
            string name = Path.GetFileName(FileOperations.GenerateFilenameForResults(MeasurementType.Sample.ToString(), "1234 ", "xls"));
            Assert.Matches(new Regex(@"^Sample_1234_\d{8}_\d{6}\.xls$"), name);
        }

        [Fact]
        public void ExcelfileIsATabTableOneRowPerPixel()
        {
            string file = Path.GetTempFileName();
            new FileOperations().WriteExcelfile(file, Measured());
            string[] lines = File.ReadAllLines(file);
            File.Delete(file);
            // One header line plus three pixel rows.
            Assert.Equal(4, lines.Length);
            Assert.Equal("Pixel\tDark\tLight\tReference\tSample", lines[0]);
            // The pixel column is i + pixstart, so the first row starts at 1; 0.5 is formatted the
            // same way WriteExcelfile formats it.
            Assert.Equal("1\t10\t30\t40\t" + 0.5, lines[1]);
            Assert.Equal("3\t30\t70\t40\t1", lines[3]);
        }
    }
}
