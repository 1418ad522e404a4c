/*
 * Holds the validation rules for entity definitions. The name must be present and must be a C#
 * identifier that starts with an upper-case letter. The field list must be present and non-empty,
 * and no two fields may share a name.
 */
using System;
using System.CodeDom.Compiler;
using System.Globalization;
using System.Linq;
using Foundation.Metadata.Entities;
using Foundation.Specification;

namespace Foundation.Metadata.Specification
{
	public class EntityDefinitionValidation : EntitySpecification<Entities.EntityDefinition>
	{
		protected override void SetupSpecification()
		{
			Setup(ed => ed.Name).Not.Nullable()
				.Then(spec => spec.Check(name => IsPascalCaseIdentifier(name)).WithMessage("O nome do campo deve ser um identificador válido."));

			Setup(ed => ed.Fields).Not.Nullable()
				.Then(spec => spec.Check(fields => fields.Count > 0).WithMessage("A coleção de campos não pode ser vazia."));

			Check(ent => !HasDuplicatedFields(ent), "Há campos com o nome duplicado.");
		}

		static bool HasDuplicatedFields(Entities.EntityDefinition entityDefinition)
		{
			foreach (var field in entityDefinition.Fields)
			{
				// The count includes the field itself and compares names exactly and
				// case-sensitively, so any count above one is a duplicate, while "Id" and "id"
				// count as different names.
				var qtyofEqualFields = entityDefinition.Fields.Count(f => f.Name.Equals(field.Name));
				if (qtyofEqualFields > 1)
					return true;
			}
			return false;
		}

		static bool IsPascalCaseIdentifier(string identifier)
		{
			var provider = CodeDomProvider.CreateProvider("C#");
			if (!provider.IsValidIdentifier(identifier))
			{
				return false;
			}

			// Only the first character is upper-cased, using the current culture. "customer"
			// becomes "Customer", which differs from the input, so it is rejected; "Customer"
			// passes.
			var pascalCaseIdentifier = CultureInfo.CurrentCulture.TextInfo.ToUpper(identifier[0]) + identifier.Substring(1);
			return pascalCaseIdentifier.Equals(identifier);
		}
	}
}
