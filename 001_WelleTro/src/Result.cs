using System.Collections.Generic;
using System.Linq;

namespace WelleTro
{
    /// <summary>
    /// Results of one measurement sequence dark -> reference -> sample, over the usable pixels
    /// (totalpix pixels from pixstart).
    /// </summary>
    public class Result
    {
        public int totalpix;
        public int pixstart;
        public List<uint> Dark = new List<uint>();       // spectrum without lamp light
        public List<uint> Light = new List<uint>();      // spectrum with lamp light (reference or sample)
        public List<double> Reference = new List<double>(); // reference light less dark
        public List<double> Sample = new List<double>();    // sample light less dark, against the reference

        public void putDarkResult(List<uint> ydata)
        {
            Dark = ydata.GetRange(pixstart, totalpix);
        }

        public void putLightResult(List<uint> ydata)
        {
            Light = ydata.GetRange(pixstart, totalpix);
        }

        public void putReferenceResult()
        {
            Reference = Light.Select((l, i) => (double)l - Dark[i]).ToList();
        }

        public void putSampleResult()
        {
            Sample = Light.Select((l, i) => ((double)l - Dark[i]) / Reference[i]).ToList();
        }

        public void putNewStart()
        {
            Dark.Clear();
            Light.Clear();
            Reference.Clear();
            Sample.Clear();
        }
    }
}
