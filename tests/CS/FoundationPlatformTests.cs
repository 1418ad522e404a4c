/*
 * Checks that Platform starts bootstrap modules in dependency order, hands each one its
 * constructor parameters followed by the platform itself, raises StartFinished after the last
 * start, and runs only once. It also checks that a missing dependency or a dependency cycle is
 * refused before any module starts. Modules come in through TypeList, and each records its start
 * in the static Modules.Started list, which the test clears before each scenario because the list
 * outlives a single Platform.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Bootstrap;
using Xunit;

namespace Tests.CS
{
    public class FoundationPlatformTests
    {
        [Fact]
        public void PlatformStartsModulesAfterTheirDependenciesAndRefusesBrokenOrCyclicOnes()
        {
            Modules.Started.Clear();
            var platform = new Platform("parâmetro");
            bool finished = false;
            // The handler captures whether all four modules had already been recorded when the
            // event fired, so a true value shows the event comes after the last start.
            platform.StartFinished += () => finished = Modules.Started.Count == 4;

            // The list runs against dependency order: Relatorios comes first yet needs Servicos,
            // which needs Persistencia and Contexto, so the expected start order is Contexto,
            // Persistencia, Servicos, Relatorios.
            platform.Run(new ITypeSource[] { new TypeList(typeof(Modules.Relatorios), typeof(Modules.Servicos), typeof(Modules.Contexto), typeof(Modules.Persistencia)) });

            Assert.Equal(new[] { "Contexto", "Persistencia", "Servicos", "Relatorios" }, Modules.Started.Select(s => s.Item1));
            Assert.All(Modules.Started, s => Assert.Equal(new object[] { "parâmetro", platform }, s.Item2));
            Assert.True(finished);
            // A second Run on the same platform throws, even with a module that has no
            // dependencies.
            Assert.Throws<InvalidOperationException>(() => platform.Run(new ITypeSource[] { new TypeList(typeof(Modules.Contexto)) }));

            Modules.Started.Clear();
            // Relatorios depends on Servicos, which is absent from this list, so the message must
            // name both, and no module, not even the dependency-free Contexto, may have started.
            var broken = Assert.Throws<ApplicationException>(() => new Platform().Run(new ITypeSource[] { new TypeList(typeof(Modules.Relatorios), typeof(Modules.Contexto)) }));
            Assert.Contains("Relatorios", broken.Message);
            Assert.Contains("Servicos", broken.Message);
            Assert.Empty(Modules.Started);

            var cyclic = Assert.Throws<InvalidOperationException>(() => new Platform().Run(new ITypeSource[] { new TypeList(typeof(Modules.CicloA), typeof(Modules.CicloB)) }));
            Assert.Contains("cíclicas", cyclic.Message);
            Assert.Empty(Modules.Started);
        }

        private class TypeList : ITypeSource
        {
            private readonly Type[] _types;

            public TypeList(params Type[] types)
            {
                _types = types;
            }

            public Type[] GetTypes()
            {
                return _types;
            }
        }

        // Public modules nested in a private class: the platform takes them from TypeList, and no
        // assembly scan of the test assembly sees them.
        private static class Modules
        {
            /// <summary>
            /// Shared by every Recorded module: one entry per Start call, holding the module Id and
            /// the parameters array it received.
            /// </summary>
            public static readonly List<Tuple<string, object[]>> Started = new List<Tuple<string, object[]>>();

            public abstract class Recorded : IBootstrapModule
            {
                public abstract string Id { get; }

                public abstract string[] DependencyModules { get; }

                /// <summary>
                /// Ignores the type sources and only appends to Started, so the list shows the
                /// order and arguments of each start.
                /// </summary>
                public void Start(IEnumerable<ITypeSource> typeSources, params object[] parameters)
                {
                    Started.Add(Tuple.Create(Id, parameters));
                }
            }

            public class Contexto : Recorded
            {
                public override string Id { get { return "Contexto"; } }
                public override string[] DependencyModules { get { return new string[0]; } }
            }

            public class Persistencia : Recorded
            {
                public override string Id { get { return "Persistencia"; } }
                public override string[] DependencyModules { get { return new[] { "Contexto" }; } }
            }

            public class Servicos : Recorded
            {
                public override string Id { get { return "Servicos"; } }
                public override string[] DependencyModules { get { return new[] { "Persistencia", "Contexto" }; } }
            }

            public class Relatorios : Recorded
            {
                public override string Id { get { return "Relatorios"; } }
                public override string[] DependencyModules { get { return new[] { "Servicos" }; } }
            }

            public class CicloA : Recorded
            {
                public override string Id { get { return "CicloA"; } }
                public override string[] DependencyModules { get { return new[] { "CicloB" }; } }
            }

            public class CicloB : Recorded
            {
                public override string Id { get { return "CicloB"; } }
                public override string[] DependencyModules { get { return new[] { "CicloA" }; } }
            }
        }
    }
}
