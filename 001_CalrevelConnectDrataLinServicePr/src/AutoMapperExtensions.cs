namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using System.Linq;

    using AutoMapper;

    /// <summary>
    /// Extensions useful for AutoMapper
    /// </summary>
    public static class AutoMapperExtensions
    {
        /// <summary>
        /// Syntactic sugar to avoid mapping of unknown properties from source to target
        /// </summary>
        /// <param name="expression">
        /// The mapping expression.
        /// </param>
        /// <typeparam name="TSource">
        /// The source type of the mapping
        /// </typeparam>
        /// <typeparam name="TDestination">
        /// The destination type of the mapping
        /// </typeparam>
        /// <returns>
        /// The expression with all the missing properties ignored during mapping
        /// </returns>
        public static IMappingExpression<TSource, TDestination> IgnoreAllNonExisting<TSource, TDestination>(
            this IMappingExpression<TSource, TDestination> expression)
        {
            // Finds the map that CreateMap has already registered for this source and destination
            // pair; First throws if no such map exists.
            var sourceType = typeof(TSource);
            var destinationType = typeof(TDestination);
            var existingMap = Mapper.GetAllTypeMaps().First(x => x.SourceType == sourceType && x.DestinationType == destinationType);
            // Every destination member still without a source at this point is ignored, so members
            // configured after this call are not affected by it.
            foreach (var property in existingMap.GetUnmappedPropertyNames())
            {
                expression.ForMember(property, opt => opt.Ignore());
            }

            return expression;
        }
    }
}
