// Stand-in for System.Management's processor query (WMI), which Mono does not implement: the
// members that 003 calls. Win32_Processor gives one instance a processor; its ProcessorId is
// formed as Windows forms it, from the CPU's feature flags and signature, read from /proc/cpuinfo.
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace System.Management
{
    public class ManagementClass
    {
        readonly string path;

        public ManagementClass(string path) { this.path = path; }

        public ManagementObjectCollection GetInstances()
        {
            // Only Win32_Processor is answered. Any other class throws, and the processor ID comes
            // from /proc/cpuinfo rather than the CPUID instruction Windows reads.
            if (path != "Win32_Processor") throw new ManagementException("Not found");
            var processors = File.ReadAllText("/proc/cpuinfo").Split(new[] { "\n\n" }, StringSplitOptions.RemoveEmptyEntries)
                .Select(block => block.Split('\n').Where(l => l.Contains(':')).ToDictionary(l => l.Split(':')[0].Trim(), l => l.Substring(l.IndexOf(':') + 1).Trim()));
            return new ManagementObjectCollection(processors.Select(ProcessorId).Distinct().Select(id => new ManagementObject(id)));
        }

        // EDX feature bits (fpu to pbe, in CPUID order) and EAX family/model/stepping signature.
        static string ProcessorId(Dictionary<string, string> cpu)
        {
            var bits = "fpu vme de pse tsc msr pae mce cx8 apic - sep mtrr pge mca cmov pat pse36 pn clflush - dts acpi mmx fxsr sse sse2 ss ht tm ia64 pbe".Split(' ');
            var flags = (cpu.TryGetValue("flags", out var f) ? f : "").Split(' ');
            uint edx = 0;
            for (var i = 0; i < bits.Length; i++) if (flags.Contains(bits[i])) edx |= 1u << i;
            int Field(string name) => cpu.TryGetValue(name, out var v) && int.TryParse(v, out var n) ? n : 0;
            int family = Field("cpu family"), model = Field("model");
            var eax = (uint)(Math.Max(0, family - 15) << 20 | (model >> 4) << 16 | Math.Min(family, 15) << 8 | (model & 15) << 4 | Field("stepping"));
            return edx.ToString("X8") + eax.ToString("X8");
        }
    }

    public class ManagementException : Exception
    {
        public ManagementException(string message) : base(message) { }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        readonly List<ManagementObject> objects;
        internal ManagementObjectCollection(IEnumerable<ManagementObject> objects) { this.objects = objects.ToList(); }
        public IEnumerator GetEnumerator() { return objects.GetEnumerator(); }
    }

    public class ManagementObject
    {
        internal ManagementObject(string processorId) { Properties = new PropertyDataCollection(processorId); }
        public PropertyDataCollection Properties { get; }
    }

    public class PropertyDataCollection
    {
        readonly string processorId;
        internal PropertyDataCollection(string processorId) { this.processorId = processorId; }
        /// <summary>
        /// Any property name other than ProcessorId gives a Value of null here, whereas
        /// System.Management throws ManagementException for a property the class lacks.
        /// </summary>
        public PropertyData this[string name] => new PropertyData(name == "ProcessorId" ? processorId : null);
    }

    public class PropertyData
    {
        internal PropertyData(object value) { Value = value; }
        public object Value { get; }
    }
}
